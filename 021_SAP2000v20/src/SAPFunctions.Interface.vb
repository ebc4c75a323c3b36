' Declares two COM interfaces that hold no logic or state of their own. The first fixes the calls
' through which a client reads and writes wind load parameters for a named item, with one layout
' per code variant plus exposure and user-load data. The second fixes the calls that create, query
' and assign data to cable objects. Set members take their values ByVal, and Get members hand
' values back through ByRef arguments. Every member also returns an Integer that is separate from
' that data. Each interface's identity rests on its Guid, its DispId numbers and its member order,
' and binary clients depend on all three.
Imports System.Runtime.InteropServices

''' <summary>
''' Fixes the COM identifier of cAutoWind, and clients bound to this Guid expect exactly these
''' members, so adding, removing or retyping one under the same Guid leaves them calling a
''' mismatched contract. With no InterfaceType attribute, .NET exposes the interface as dual when it
''' is made visible to COM. Early-bound callers then use vtable slots taken from declaration order,
''' and late-bound callers use DispId values, so both must stay put. DispIds here run from 1 to 65,
''' each used once, so a new member would take 66.
''' </summary>
<Guid("ae7e9c6b-9d86-44a2-bbe5-0ffd5709ccdd")>
Public Interface cAutoWind
    ''' <summary>
    ''' Every argument after Name is ByRef, so the caller passes variables that the call can
    ''' overwrite, and the Integer result travels apart from those values; each Get member of
    ''' cAutoWind follows this pattern.
    ''' </summary>
    <DispId(1)>
    Function GetAPI4F2008(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef SSLFactor As Double) As Integer
    ''' <summary>
    ''' COM interfaces allow no overloading, so the wider signature carrying ShieldingFactor gets
    ''' its own name and DispId while GetAPI4F2008 stays callable; the first eight parameters match
    ''' that method position for position.
    ''' </summary>
    <DispId(2)>
    Function GetAPI4F2008_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef SSLFactor As Double, ByRef ShieldingFactor As Double) As Integer
    ''' <summary>
    ''' Returns nineteen values by reference, with a parameter list identical in name and type to
    ''' GetASCE705 and GetASCE710, so one set of caller variables serves all three. SolidGrossRatio
    ''' and UserExposure are required here even though the matching Set members let them default.
    ''' </summary>
    <DispId(3)>
    Function GetASCE702(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef ASCECase As Integer, ByRef ASCEe1 As Double, ByRef ASCEe2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef Kd As Double, ByRef SolidGrossRatio As Double, ByRef UserExposure As Boolean) As Integer
    <DispId(4)>
    Function GetASCE705(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef ASCECase As Integer, ByRef ASCEe1 As Double, ByRef ASCEe2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef Kd As Double, ByRef SolidGrossRatio As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' Only the member name and DispId tell this apart from GetASCE702 and GetASCE705, so a
    ''' late-bound caller choosing by number must use 5 for it.
    ''' </summary>
    <DispId(5)>
    Function GetASCE710(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef ASCECase As Integer, ByRef ASCEe1 As Double, ByRef ASCEe2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef Kd As Double, ByRef SolidGrossRatio As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' ASCECase, ASCEe1, ASCEe2, Kzt, Kd and SolidGrossRatio are absent, so ExposureType is tenth
    ''' here against thirteenth in GetASCE702, and an argument list built for that method cannot be
    ''' reused positionally.
    ''' </summary>
    <DispId(6)>
    Function GetASCE788(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' Adds Kzt between ImportanceFactor and GustFactor compared with GetASCE788, which pushes
    ''' GustFactor and UserExposure one position later.
    ''' </summary>
    <DispId(7)>
    Function GetASCE795(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' Ka, Kc, Kl and Kp follow Cpl ahead of the UserZ height block, and CycloneRegion is a Boolean
    ''' in fifteenth position.
    ''' </summary>
    <DispId(8)>
    Function GetASNZS117022002(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef Ka As Double, ByRef Kc As Double, ByRef Kl As Double, ByRef Kp As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Cat As Integer, ByRef CycloneRegion As Boolean, ByRef Md As Double, ByRef Ms As Double, ByRef Mt As Double, ByRef Cdyn As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' DispId 50 is declared between 8 and 9, so declaration order and DispId order differ and both
    ''' must stay fixed. This variant has an Integer ASCECase where GetASNZS117022002 has the
    ''' Boolean CycloneRegion, so a caller switching between them must change that one variable's
    ''' type while every other position matches.
    ''' </summary>
    <DispId(50)>
    Function GetASNZS117022011(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef Ka As Double, ByRef Kc As Double, ByRef Kl As Double, ByRef Kp As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Cat As Integer, ByRef ASCECase As Integer, ByRef Md As Double, ByRef Ms As Double, ByRef Mt As Double, ByRef Cdyn As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' UserGust comes before GustFactor here, while SetBOCA96 takes GustFactor first and UserGust
    ''' as a trailing optional, so the get and set argument lists for this pair do not mirror each
    ''' other.
    ''' </summary>
    <DispId(9)>
    Function GetBOCA96(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef UserGust As Boolean, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' Ve, Ca and Cr take the places that speed and exposure parameters fill in other variants, and
    ''' there is no ExposureType or ImportanceFactor in this layout.
    ''' </summary>
    <DispId(10)>
    Function GetBS639995(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Ve As Double, ByRef Ca As Double, ByRef Cr As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' Carries no Cpw or Cpl; BuildingWidth and Us follow DirAngle, Rt, PhiZOpt and T1Opt come back
    ''' as Integer codes, and UserT and DampRatio as Doubles.
    ''' </summary>
    <DispId(11)>
    Function GetChinese2002(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef BuildingWidth As Double, ByRef Us As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WZero As Double, ByRef Rt As Integer, ByRef PhiZOpt As Integer, ByRef T1Opt As Integer, ByRef UserT As Double, ByRef DampRatio As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' Inserts UniformTaper and BHoverB0 right after Us, so every later argument sits two positions
    ''' further on than in GetChinese2002; GetChinese2010 has exactly this signature.
    ''' </summary>
    <DispId(12)>
    Function GetChinese2002_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef BuildingWidth As Double, ByRef Us As Double, ByRef UniformTaper As Boolean, ByRef BHoverB0 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WZero As Double, ByRef Rt As Integer, ByRef PhiZOpt As Integer, ByRef T1Opt As Integer, ByRef UserT As Double, ByRef DampRatio As Double, ByRef UserExposure As Boolean) As Integer
    <DispId(13)>
    Function GetChinese2010(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef BuildingWidth As Double, ByRef Us As Double, ByRef UniformTaper As Boolean, ByRef BHoverB0 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WZero As Double, ByRef Rt As Integer, ByRef PhiZOpt As Integer, ByRef T1Opt As Integer, ByRef UserT As Double, ByRef DampRatio As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' Terrain is an Integer code, while Orography, K1 and CsCd are Doubles returned by reference.
    ''' </summary>
    <DispId(14)>
    Function GetEurocode12005(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Terrain As Integer, ByRef Orography As Double, ByRef K1 As Double, ByRef CsCd As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' Appends Rho just before UserExposure; the first thirteen parameters match GetEurocode12005.
    ''' </summary>
    <DispId(15)>
    Function GetEurocode12005_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Terrain As Integer, ByRef Orography As Double, ByRef K1 As Double, ByRef CsCd As Double, ByRef Rho As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' Returns a count in Num plus arrays. Because the array parameters are ByRef, the callee can
    ''' hand back newly allocated arrays, so the caller should read Num and the returned arrays
    ''' after the call rather than rely on any array it passed in. Across COM these travel as
    ''' SAFEARRAY references.
    ''' </summary>
    <DispId(16)>
    Function GetExposure(ByVal Name As String, ByRef Num As Integer, ByRef Diaph() As String, ByRef X() As Double, ByRef Y() As Double, ByRef MyWidth() As Double, ByRef Height() As Double) As Integer
    ''' <summary>
    ''' DispId 54 is declared between 16 and 17. MyDepth sits between MyWidth and Height, so Height
    ''' moves from seventh to eighth position compared with GetExposure.
    ''' </summary>
    <DispId(54)>
    Function GetExposure_1(ByVal Name As String, ByRef Num As Integer, ByRef Diaph() As String, ByRef X() As Double, ByRef Y() As Double, ByRef MyWidth() As Double, ByRef MyDepth() As Double, ByRef Height() As Double) As Integer
    ''' <summary>
    ''' Class is a VB keyword, so the parameter name is bracketed; a VB caller passing it by name
    ''' writes it the same way, as [Class]:=value.
    ''' </summary>
    <DispId(17)>
    Function GetIS8751987(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Terrain As Integer, ByRef [Class] As Integer, ByRef K1 As Double, ByRef K3 As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' ImportanceFactor is an Integer in this pair, so the caller needs an Integer variable, and
    ''' under Option Strict On a Double variable is rejected for this ByRef argument.
    ''' TerrainCategory takes the place of Terrain, and there is no [Class] parameter.
    ''' </summary>
    <DispId(62)>
    Function GetIS8752015(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef TerrainCategory As Integer, ByRef ImportanceFactor As Integer, ByRef k1 As Double, ByRef k3 As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' The shortest code-specific layout: after the common Cpw, Cpl and height block it carries
    ''' only WindSpeed and UserExposure.
    ''' </summary>
    <DispId(18)>
    Function GetMexican(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' Q stands where other variants return WindSpeed; GetNBCC2010 has the identical signature
    ''' under DispId 20.
    ''' </summary>
    <DispId(19)>
    Function GetNBCC2005(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer
    <DispId(20)>
    Function GetNBCC2010(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' DispId 58. Adds TerrainType, CeWindward and CeLeeward before UserExposure, after the eleven
    ''' parameters it shares with GetNBCC2010.
    ''' </summary>
    <DispId(58)>
    Function GetNBCC2010_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef ImportanceFactor As Double, ByRef TerrainType As Integer, ByRef CeWindward As Double, ByRef CeLeeward As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' NBCCCase, e1 and e2 follow Cpl, and TopographicFactor lies between GustFactor and
    ''' ImportanceFactor, so positions diverge from GetNBCC2010_1 from the sixth argument on.
    ''' </summary>
    <DispId(59)>
    Function GetNBCC2015(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef NBCCCase As Integer, ByRef e1 As Double, ByRef e2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef TopographicFactor As Double, ByRef ImportanceFactor As Double, ByRef TerrainType As Integer, ByRef CeWindward As Double, ByRef CeLeeward As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' Has no ImportanceFactor, so UserExposure follows GustFactor directly.
    ''' </summary>
    <DispId(21)>
    Function GetNBCC95(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' DispId 56. Vb, ExposureCategory, ct, cd and cp follow the height block, and GetNTC2018
    ''' shares this exact signature under DispId 64.
    ''' </summary>
    <DispId(56)>
    Function GetNTC2008(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Vb As Double, ByRef ExposureCategory As Integer, ByRef ct As Double, ByRef cd As Double, ByRef cp As Double, ByRef UserExposure As Boolean) As Integer
    <DispId(64)>
    Function GetNTC2018(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Vb As Double, ByRef ExposureCategory As Integer, ByRef ct As Double, ByRef cd As Double, ByRef cp As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' GetUBC97 has the same parameter list; only the name and DispId differ.
    ''' </summary>
    <DispId(22)>
    Function GetUBC94(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer
    <DispId(23)>
    Function GetUBC97(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer
    ''' <summary>
    ''' Returns Num with six arrays for the entries under Name, while SetUserLoad takes one Diaph
    ''' with scalar FX, FY, MZ, X and Y per call.
    ''' </summary>
    <DispId(24)>
    Function GetUserLoad(ByVal Name As String, ByRef Num As Integer, ByRef Diaph() As String, ByRef FX() As Double, ByRef FY() As Double, ByRef MZ() As Double, ByRef X() As Double, ByRef Y() As Double) As Integer
    ''' <summary>
    ''' All eight values are ByVal with no Optional defaults, so a caller must supply each one, and
    ''' nothing the callee does to them reaches the caller's variables.
    ''' </summary>
    <DispId(25)>
    Function SetAPI4F2008(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal SSLFactor As Double) As Integer
    <DispId(26)>
    Function SetAPI4F2008_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal SSLFactor As Double, ByVal ShieldingFactor As Double) As Integer
    ''' <summary>
    ''' SolidGrossRatio and UserExposure are Optional with defaults 0.2 and False, and VB requires
    ''' every parameter after the first Optional to be Optional too, which is why they sit last. A
    ''' call passing only the first seventeen arguments runs as if it had passed 0.2 and False.
    ''' </summary>
    <DispId(27)>
    Function SetASCE702(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal ASCECase As Integer, ByVal ASCEe1 As Double, ByVal ASCEe2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, ByVal Kd As Double, Optional ByVal SolidGrossRatio As Double = 0.2, Optional ByVal UserExposure As Boolean = False) As Integer
    <DispId(28)>
    Function SetASCE705(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal ASCECase As Integer, ByVal ASCEe1 As Double, ByVal ASCEe2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, ByVal Kd As Double, Optional ByVal SolidGrossRatio As Double = 0.2, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' Takes the same arguments and defaults as SetASCE702 and SetASCE705.
    ''' </summary>
    <DispId(29)>
    Function SetASCE710(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal ASCECase As Integer, ByVal ASCEe1 As Double, ByVal ASCEe2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, ByVal Kd As Double, Optional ByVal SolidGrossRatio As Double = 0.2, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' Only UserExposure is Optional, so a call with the first twelve arguments sets it to False.
    ''' </summary>
    <DispId(30)>
    Function SetASCE788(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal GustFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    <DispId(31)>
    Function SetASCE795(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' UserExposure defaults to False when the twentieth argument is left off; the Boolean
    ''' CycloneRegion is fifteenth.
    ''' </summary>
    <DispId(32)>
    Function SetASNZS117022002(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal Ka As Double, ByVal Kc As Double, ByVal Kl As Double, ByVal Kp As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Cat As Integer, ByVal CycloneRegion As Boolean, ByVal Md As Double, ByVal Ms As Double, ByVal Mt As Double, ByVal Cdyn As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' DispId 51. Takes the Integer ASCECase where SetASNZS117022002 takes the Boolean
    ''' CycloneRegion, with every other position unchanged.
    ''' </summary>
    <DispId(51)>
    Function SetASNZS117022011(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal Ka As Double, ByVal Kc As Double, ByVal Kl As Double, ByVal Kp As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Cat As Integer, ByVal ASCECase As Integer, ByVal Md As Double, ByVal Ms As Double, ByVal Mt As Double, ByVal Cdyn As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' Two trailing Optionals, UserGust then UserExposure, both default to False. To set
    ''' UserExposure positionally a caller must also pass UserGust; the named form
    ''' UserExposure:=True avoids that and leaves UserGust False.
    ''' </summary>
    <DispId(33)>
    Function SetBOCA96(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal GustFactor As Double, Optional ByVal UserGust As Boolean = False, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' Ve, Ca and Cr are required, and only UserExposure may be omitted.
    ''' </summary>
    <DispId(34)>
    Function SetBS639995(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Ve As Double, ByVal Ca As Double, ByVal Cr As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' Takes no Cpw or Cpl; Rt, PhiZOpt and T1Opt are Integer codes, and UserExposure alone is
    ''' Optional.
    ''' </summary>
    <DispId(35)>
    Function SetChinese2002(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal BuildingWidth As Double, ByVal Us As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WZero As Double, ByVal Rt As Integer, ByVal PhiZOpt As Integer, ByVal T1Opt As Integer, ByVal UserT As Double, ByVal DampRatio As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' Matches SetChinese2010 exactly, and both take UniformTaper and BHoverB0 after Us, so
    ''' argument lists written for SetChinese2002 shift by two from that point.
    ''' </summary>
    <DispId(36)>
    Function SetChinese2002_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal BuildingWidth As Double, ByVal Us As Double, ByVal UniformTaper As Boolean, ByVal BHoverB0 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WZero As Double, ByVal Rt As Integer, ByVal PhiZOpt As Integer, ByVal T1Opt As Integer, ByVal UserT As Double, ByVal DampRatio As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    <DispId(37)>
    Function SetChinese2010(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal BuildingWidth As Double, ByVal Us As Double, ByVal UniformTaper As Boolean, ByVal BHoverB0 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WZero As Double, ByVal Rt As Integer, ByVal PhiZOpt As Integer, ByVal T1Opt As Integer, ByVal UserT As Double, ByVal DampRatio As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    <DispId(38)>
    Function SetEurocode12005(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Terrain As Integer, ByVal Orography As Double, ByVal K1 As Double, ByVal CsCd As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' Rho is required and comes just before the Optional UserExposure.
    ''' </summary>
    <DispId(39)>
    Function SetEurocode12005_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Terrain As Integer, ByVal Orography As Double, ByVal K1 As Double, ByVal CsCd As Double, ByVal Rho As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' Takes a single Diaph with scalar X, Y, Width and Height per call, whereas GetExposure
    ''' returns every entry as arrays with a count.
    ''' </summary>
    <DispId(40)>
    Function SetExposure(ByVal Name As String, ByVal Diaph As String, ByVal X As Double, ByVal Y As Double, ByVal Width As Double, ByVal Height As Double) As Integer
    ''' <summary>
    ''' DispId 55. Depth goes between Width and Height, mirroring the array order of GetExposure_1.
    ''' </summary>
    <DispId(55)>
    Function SetExposure_1(ByVal Name As String, ByVal Diaph As String, ByVal X As Double, ByVal Y As Double, ByVal Width As Double, ByVal Depth As Double, ByVal Height As Double) As Integer
    ''' <summary>
    ''' [Class] is ByVal here, and the brackets only let the keyword serve as a parameter name.
    ''' </summary>
    <DispId(41)>
    Function SetIS8751987(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Terrain As Integer, ByVal [Class] As Integer, ByVal K1 As Double, ByVal K3 As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' ImportanceFactor is a ByVal Integer. With Option Strict Off, a Double argument is converted
    ''' by rounding half to even, so 1.5 arrives as 2 and 2.5 also arrives as 2. With Option Strict
    ''' On, the caller must convert explicitly.
    ''' </summary>
    <DispId(63)>
    Function SetIS8752015(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal TerrainCategory As Integer, ByVal ImportanceFactor As Integer, ByVal k1 As Double, ByVal k3 As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' Ten parameters, and only the last, UserExposure, is Optional.
    ''' </summary>
    <DispId(42)>
    Function SetMexican(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    <DispId(43)>
    Function SetNBCC2005(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    <DispId(44)>
    Function SetNBCC2010(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' DispId 60. TerrainType, CeWindward and CeLeeward are required and precede the Optional
    ''' UserExposure.
    ''' </summary>
    <DispId(60)>
    Function SetNBCC2010_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal ImportanceFactor As Double, ByVal TerrainType As Integer, ByVal CeWindward As Double, ByVal CeLeeward As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' DispId 61. Takes eighteen required arguments, matching GetNBCC2015 position for position,
    ''' with UserExposure as the only Optional.
    ''' </summary>
    <DispId(61)>
    Function SetNBCC2015(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal NBCCCase As Integer, ByVal e1 As Double, ByVal e2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal TopographicFactor As Double, ByVal ImportanceFactor As Double, ByVal TerrainType As Integer, ByVal CeWindward As Double, ByVal CeLeeward As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' Has no ImportanceFactor parameter, and UserExposure follows GustFactor as the only Optional.
    ''' </summary>
    <DispId(45)>
    Function SetNBCC95(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' Takes only Name and has no Get counterpart in this interface.
    ''' </summary>
    <DispId(46)>
    Function SetNone(ByVal Name As String) As Integer
    ''' <summary>
    ''' DispId 57, while SetNTC2018 uses 65; the two share one parameter list.
    ''' </summary>
    <DispId(57)>
    Function SetNTC2008(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Vb As Double, ByVal ExposureCategory As Integer, ByVal ct As Double, ByVal cd As Double, ByVal cp As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    <DispId(65)>
    Function SetNTC2018(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Vb As Double, ByVal ExposureCategory As Integer, ByVal ct As Double, ByVal cd As Double, ByVal cp As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    <DispId(47)>
    Function SetUBC94(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' Same list as SetUBC94: ExposureType is an Integer code and ImportanceFactor a Double, with
    ''' UserExposure Optional.
    ''' </summary>
    <DispId(48)>
    Function SetUBC97(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer
    ''' <summary>
    ''' Takes one Diaph per call with scalar FX, FY, MZ, X and Y, while GetUserLoad returns the same
    ''' fields as arrays with a count.
    ''' </summary>
    <DispId(49)>
    Function SetUserLoad(ByVal Name As String, ByVal Diaph As String, ByVal FX As Double, ByVal FY As Double, ByVal MZ As Double, ByVal X As Double, ByVal Y As Double) As Integer
    ''' <summary>
    ''' DispId 52, declared after every Set member. It has the same nine-parameter shape as
    ''' GetAPI4F2008_1, including ShieldingFactor.
    ''' </summary>
    <DispId(52)>
    Function GetAPI4F2013(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef SSLFactor As Double, ByRef ShieldingFactor As Double) As Integer
    ''' <summary>
    ''' DispId 53. Mirrors SetAPI4F2008_1, with nine ByVal arguments and no Optional defaults.
    ''' </summary>
    <DispId(53)>
    Function SetAPI4F2013(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal SSLFactor As Double, ByVal ShieldingFactor As Double) As Integer
End Interface

''' <summary>
''' Gives cCableObj its own COM identity, separate from cAutoWind, and it is likewise dual by
''' default, so DispIds and declaration order both bind callers. DispIds run from 1 to 55, each used
''' once, so a new member would take 56. AddByCoord takes Name ByRef, and as a required parameter it
''' must precede the Optional PropName "Default", UserName "" and CSys "Global". In the trailing
''' WithGUID members, the setter takes GUID ByRef before its Optionals and has no ItemType, and the
''' delete takes Name and GUID with no LoadPat.
''' </summary>
<Guid("b2705c5d-c4fa-4dff-928d-a780e20ccb3d")>
Public Interface cCableObj
    'cables assignment

    <DispId(1)>
    Function AddByCoord(ByVal XI As Double, ByVal YI As Double, ByVal ZI As Double, ByVal XJ As Double, ByVal YJ As Double, ByVal ZJ As Double, ByRef Name As String, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "", Optional ByVal CSys As String = "Global") As Integer
    ''' <summary>
    ''' Takes two point names instead of coordinates. As in AddByCoord, Name is ByRef and required
    ''' before the Optional PropName "Default" and UserName "", so the callee can write into the
    ''' caller's variable.
    ''' </summary>
    <DispId(2)>
    Function AddByPoint(ByVal Point1 As String, ByVal Point2 As String, ByRef Name As String, Optional ByVal PropName As String = "Default", Optional ByVal UserName As String = "") As Integer
    ''' <summary>
    ''' Takes the current and new name ByVal and, unlike Delete and the setters, has no ItemType.
    ''' </summary>
    <DispId(3)>
    Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer
    ''' <summary>
    ''' Takes no arguments, so the Integer result is the only thing it returns.
    ''' </summary>
    <DispId(4)>
    Function Count() As Integer
    ''' <summary>
    ''' ItemType is Optional and defaults to eItemType.Objects here and in the DeleteLoad,
    ''' DeleteMass and DeleteModifiers members that follow; each DeleteLoad member also requires a
    ''' LoadPat string.
    ''' </summary>
    <DispId(5)>
    Function Delete(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - deformation
    <DispId(6)>
    Function DeleteLoadDeformation(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - distributed
    <DispId(7)>
    Function DeleteLoadDistributed(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - gravity
    <DispId(8)>
    Function DeleteLoadGravity(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - strain
    <DispId(9)>
    Function DeleteLoadStrain(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - target force
    <DispId(10)>
    Function DeleteLoadTargetForce(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - temperature
    <DispId(11)>
    Function DeleteLoadTemperature(ByVal Name As String, ByVal LoadPat As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable mass
    <DispId(12)>
    Function DeleteMass(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable modifiers
    <DispId(13)>
    Function DeleteModifiers(ByVal Name As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' Returns Parameter as an array, while SetCableData takes a single Double Value.
    ''' UseDeformedGeom and ModelUsingFrames are required ByRef arguments here but trailing
    ''' Optionals in SetCableData, so the two argument lists do not mirror each other.
    ''' </summary>
    <DispId(14)>
    Function GetCableData(ByVal Name As String, ByRef CableType As Integer, ByRef NumSegs As Integer, ByRef Weight As Double, ByRef ProjectedLoad As Double, ByRef UseDeformedGeom As Boolean, ByRef ModelUsingFrames As Boolean, ByRef Parameter() As Double) As Integer
    ''' <summary>
    ''' CSys is the only input after the outputs, an Optional ByVal string defaulting to "Global".
    ''' NumberPoints comes back with six arrays: X, Y, Z, Sag, Dist and RD.
    ''' </summary>
    <DispId(15)>
    Function GetCableGeometry(ByVal Name As String, ByRef NumberPoints As Integer, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, ByRef Sag() As Double, ByRef Dist() As Double, ByRef RD() As Double, Optional ByVal CSys As String = "Global") As Integer
    ''' <summary>
    ''' Returns NElm together with the Elm, RDI and RDJ arrays, all by reference.
    ''' </summary>
    <DispId(16)>
    Function GetElm(ByVal Name As String, ByRef NElm As Integer, ByRef Elm() As String, ByRef RDI() As Double, ByRef RDJ() As Double) As Integer
    ''' <summary>
    ''' DispId 55 is declared between 16 and 17. Keep both its number and its position, since
    ''' late-bound callers use the first and early-bound callers the second.
    ''' </summary>
    <DispId(55)>
    Function GetGroupAssign(ByVal Name As String, ByRef NumberGroups As Integer, ByRef Groups() As String) As Integer
    <DispId(17)>
    Function GetGUID(ByVal Name As String, ByRef GUID As String) As Integer
    ''' <summary>
    ''' CSys is a ByRef output here, returned with StiffTransform and the two offset arrays.
    ''' SetInsertionPoint takes CSys as an input defaulting to "Local", whereas every other CSys
    ''' default in this interface is "Global".
    ''' </summary>
    <DispId(18)>
    Function GetInsertionPoint(ByVal Name As String, ByRef StiffTransform As Boolean, ByRef Offset1() As Double, ByRef Offset2() As Double, ByRef CSys As String) As Integer
    'cable load assignments - deformation
    <DispId(19)>
    Function GetLoadDeformation(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef U1() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - distributed
    <DispId(20)>
    Function GetLoadDistributed(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef Value() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - gravity
    <DispId(21)>
    Function GetLoadGravity(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef CSys() As String, ByRef X() As Double, ByRef Y() As Double, ByRef Z() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - strain
    <DispId(22)>
    Function GetLoadStrain(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef Strain() As Double, ByRef PatternName() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - target force
    <DispId(23)>
    Function GetLoadTargetForce(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef P() As Double, ByRef RD() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - temperature
    <DispId(24)>
    Function GetLoadTemperature(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef Val() As Double, ByRef PatternName() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable mass
    <DispId(25)>
    Function GetMass(ByVal Name As String, ByRef MassOverL As Double) As Integer
    'cable material property overwrites
    <DispId(26)>
    Function GetMaterialOverwrite(ByVal Name As String, ByRef PropName As String) As Integer
    ''' <summary>
    ''' Returns Temp and PatternName as scalars, unlike the load getters above, which return
    ''' NumberItems plus arrays, including CableName and LoadPat, and take an Optional ItemType.
    ''' </summary>
    <DispId(27)>
    Function GetMatTemp(ByVal Name As String, ByRef Temp As Double, ByRef PatternName As String) As Integer
    'cable modifiers
    <DispId(28)>
    Function GetModifiers(ByVal Name As String, ByRef Value() As Double) As Integer
    ''' <summary>
    ''' Takes no Name; NumberNames and MyName are both ByRef, so the caller reads the count and the
    ''' array after the call.
    ''' </summary>
    <DispId(29)>
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
    ''' <summary>
    ''' Returns five values, which SetOutputStations takes back in the same order after Name, with
    ''' the two NoOutPutAndDesign flags Optional there.
    ''' </summary>
    <DispId(30)>
    Function GetOutputStations(ByVal Name As String, ByRef MyType As Integer, ByRef MaxSegSize As Double, ByRef MinSections As Integer, ByRef NoOutPutAndDesignAtElementEnds As Boolean, ByRef NoOutPutAndDesignAtPointLoads As Boolean) As Integer
    ''' <summary>
    ''' Point1 and Point2 come back by reference; AddByPoint takes the same pair as input.
    ''' </summary>
    <DispId(31)>
    Function GetPoints(ByVal Name As String, ByRef Point1 As String, ByRef Point2 As String) As Integer
    <DispId(32)>
    Function GetProperty(ByVal Name As String, ByRef PropName As String) As Integer
    ''' <summary>
    ''' Selected comes back by reference, and SetSelected takes it ByVal with an Optional ItemType.
    ''' </summary>
    <DispId(33)>
    Function GetSelected(ByVal Name As String, ByRef Selected As Boolean) As Integer
    ''' <summary>
    ''' IsGlobal is an Optional ByVal input defaulting to True, and it follows the ByRef Value
    ''' array.
    ''' </summary>
    <DispId(34)>
    Function GetTransformationMatrix(ByVal Name As String, ByRef Value() As Double, Optional ByVal IsGlobal As Boolean = True) As Integer
    ''' <summary>
    ''' Value is a single Double, while GetCableData returns Parameter as an array. UseDeformedGeom
    ''' and ModelUsingFrames default to False, so a call with only the first six arguments leaves
    ''' both False.
    ''' </summary>
    <DispId(35)>
    Function SetCableData(ByVal Name As String, ByVal CableType As Integer, ByVal NumSegs As Integer, ByVal Weight As Double, ByVal ProjectedLoad As Double, ByVal Value As Double, Optional ByVal UseDeformedGeom As Boolean = False, Optional ByVal ModelUsingFrames As Boolean = False) As Integer
    ''' <summary>
    ''' Remove defaults to False, so a call with only Name and GroupName passes False for it and
    ''' eItemType.Objects for ItemType.
    ''' </summary>
    <DispId(36)>
    Function SetGroupAssign(ByVal Name As String, ByVal GroupName As String, Optional ByVal Remove As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' GUID may be omitted, and GetGUID reads back the stored value by reference.
    ''' </summary>
    <DispId(37)>
    Function SetGUID(ByVal Name As String, Optional ByVal GUID As String = "") As Integer
    ''' <summary>
    ''' Offset1 and Offset2 are passed ByRef, so the callee can write into the caller's arrays, and
    ''' the caller must pass array variables. CSys defaults to "Local".
    ''' </summary>
    <DispId(38)>
    Function SetInsertionPoint(ByVal Name As String, ByVal StiffTransform As Boolean, ByRef Offset1() As Double, ByRef Offset2() As Double, Optional ByVal CSys As String = "Local", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - deformation
    <DispId(39)>
    Function SetLoadDeformation(ByVal Name As String, ByVal LoadPat As String, ByRef D As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - distributed
    <DispId(40)>
    Function SetLoadDistributed(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Dir As Integer, ByVal Value As Double, Optional ByVal CSys As String = "Global", Optional ByVal Replace As Boolean = True, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - gravity
    <DispId(41)>
    Function SetLoadGravity(ByVal Name As String, ByVal LoadPat As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, Optional ByVal Replace As Boolean = True, Optional ByVal CSys As String = "Global", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - strain
    <DispId(42)>
    Function SetLoadStrain(ByVal Name As String, ByVal LoadPat As String, ByVal Strain As Double, Optional ByVal Replace As Boolean = True, Optional ByVal PatternName As String = "", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - target force
    <DispId(43)>
    Function SetLoadTargetForce(ByVal Name As String, ByVal LoadPat As String, ByRef P As Double, ByRef RD As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - temperature
    <DispId(44)>
    Function SetLoadTemperature(ByVal Name As String, ByVal LoadPat As String, ByVal Val As Double, Optional ByVal PatternName As String = "", Optional ByVal Replace As Boolean = True, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable mass
    <DispId(45)>
    Function SetMass(ByVal Name As String, ByVal MassOverL As Double, Optional ByVal Replace As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable material property overwrites
    <DispId(46)>
    Function SetMaterialOverwrite(ByVal Name As String, ByVal PropName As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' PatternName is an Optional string defaulting to "", as in SetLoadStrain and
    ''' SetLoadTemperature. Replace defaults to True in each load setter that has it, while SetMass
    ''' defaults it to False. SetLoadGravity puts Replace before CSys but SetLoadDistributed puts
    ''' CSys first. SetLoadStrain puts Replace before PatternName but SetLoadTemperature reverses
    ''' them. Positional calls must therefore follow each signature exactly, or use named arguments.
    ''' </summary>
    <DispId(47)>
    Function SetMatTemp(ByVal Name As String, ByVal Temp As Double, Optional ByVal PatternName As String = "", Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable modifiers
    <DispId(48)>
    Function SetModifiers(ByVal Name As String, ByRef Value() As Double, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' MyType, MaxSegSize and MinSections are required, while both NoOutPutAndDesign flags default
    ''' to False and ItemType to eItemType.Objects.
    ''' </summary>
    <DispId(49)>
    Function SetOutputStations(ByVal Name As String, ByVal MyType As Integer, ByVal MaxSegSize As Double, ByVal MinSections As Integer, Optional ByVal NoOutPutAndDesignAtElementEnds As Boolean = False, Optional ByVal NoOutPutAndDesignAtPointLoads As Boolean = False, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' PropName is required and ItemType defaults to eItemType.Objects; GetProperty returns
    ''' PropName by reference.
    ''' </summary>
    <DispId(50)>
    Function SetProperty(ByVal Name As String, ByVal PropName As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    ''' <summary>
    ''' Selected is a required ByVal Boolean, and ItemType defaults to eItemType.Objects, as in the
    ''' other setters.
    ''' </summary>
    <DispId(51)>
    Function SetSelected(ByVal Name As String, ByVal Selected As Boolean, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - distributed
    <DispId(52)>
    Function GetLoadDistributedWithGUID(ByVal Name As String, ByRef NumberItems As Integer, ByRef CableName() As String, ByRef LoadPat() As String, ByRef MyType() As Integer, ByRef CSys() As String, ByRef Dir() As Integer, ByRef Value() As Double, ByRef GUID() As String, Optional ByVal ItemType As eItemType = eItemType.Objects) As Integer
    'cable load assignments - distributed
    <DispId(53)>
    Function SetLoadDistributedWithGUID(ByVal Name As String, ByVal LoadPat As String, ByVal MyType As Integer, ByVal Dir As Integer, ByVal Value As Double, ByRef GUID As String, Optional ByVal CSys As String = "Global", Optional ByVal Replace As Boolean = True) As Integer
    'cable load assignments - distributed
    <DispId(54)>
    Function DeleteLoadDistributedWithGUID(ByVal Name As String, ByVal GUID As String) As Integer
End Interface
