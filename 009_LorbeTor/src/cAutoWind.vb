' Declares the contract for reading and writing automatic wind load settings keyed by a Name
' string. There is one Get/Set pair for each named variant (ASCE702, UBC97, Eurocode12005 and so
' on), plus pairs for exposure data and user loads. Each Get has a matching Set, and SetNone is
' the only Set member without a Get counterpart. Every member takes Name first, by value, and
' returns an Integer. Get members hand values back through ByRef parameters, while Set members
' take the same values ByVal, almost always in the same order. The Guid and DispId attributes give
' the interface and each member fixed COM identities.
Imports System.Runtime.InteropServices

''' <summary>
''' The Guid is the interface's COM identity, and clients compiled against it locate the interface
''' by this value. Changing it while keeping the members would cut those clients off.
''' </summary>
<Guid("678ca7c4-80e4-49ec-b46f-e7b96d843537")> _
Public Interface cAutoWind

	''' <summary>
	''' Unlike the Cpw/Cpl-based members, this one has no pressure coefficients and no trailing
	''' UserExposure flag. A caller passes exactly seven ByRef arguments after Name, none of them
	''' optional.
	''' </summary>
	<DispId(1)> Function GetAPI4F2008(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef SSLFactor As Double) As Integer
	''' <summary>
	''' COM dispatch has no overloading, so the longer form needs its own name and DispId. It
	''' returns everything GetAPI4F2008 does, with ShieldingFactor appended as the last argument.
	''' </summary>
	<DispId(2)> Function GetAPI4F2008_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef SSLFactor As Double, ByRef ShieldingFactor As Double) As Integer
	''' <summary>
	''' Takes eighteen arguments after Name. A case selector, ASCECase with ASCEe1 and ASCEe2, sits
	''' between Cpl and UserZ, and the chain ImportanceFactor, Kzt, GustFactor, Kd, SolidGrossRatio
	''' follows ExposureType. GetASCE705 and GetASCE710 have exactly this parameter list, so only
	''' the member name and DispId choose which variant is read.
	''' </summary>
	<DispId(3)> Function GetASCE702(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef ASCECase As Integer, ByRef ASCEe1 As Double, ByRef ASCEe2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef Kd As Double, ByRef SolidGrossRatio As Double, ByRef UserExposure As Boolean) As Integer
	<DispId(4)> Function GetASCE705(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef ASCECase As Integer, ByRef ASCEe1 As Double, ByRef ASCEe2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef Kd As Double, ByRef SolidGrossRatio As Double, ByRef UserExposure As Boolean) As Integer
	<DispId(5)> Function GetASCE710(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef ASCECase As Integer, ByRef ASCEe1 As Double, ByRef ASCEe2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef Kd As Double, ByRef SolidGrossRatio As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' Drops ASCECase, ASCEe1, ASCEe2, Kzt, Kd and SolidGrossRatio from the GetASCE702 list, so
	''' later arguments move forward. UserZ is the fifth argument after Name here but the eighth in
	''' GetASCE702, and an ASCE702 argument list cannot be reused positionally.
	''' </summary>
	<DispId(6)> Function GetASCE788(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' Same list as GetASCE788 except that Kzt is inserted between ImportanceFactor and GustFactor,
	''' which shifts GustFactor and UserExposure one place later.
	''' </summary>
	<DispId(7)> Function GetASCE795(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' Replaces the exposure/importance arguments with Ka, Kc, Kl and Kp after Cpl. After WindSpeed
	''' come the Integer Cat, the Boolean CycloneRegion and the Doubles Md, Ms, Mt and Cdyn.
	''' </summary>
	<DispId(8)> Function GetASNZS117022002(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef Ka As Double, ByRef Kc As Double, ByRef Kl As Double, ByRef Kp As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Cat As Integer, ByRef CycloneRegion As Boolean, ByRef Md As Double, ByRef Ms As Double, ByRef Mt As Double, ByRef Cdyn As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' Same positions as GetASNZS117022002, except that the fourteenth argument after Name is the
	''' Integer ASCECase instead of the Boolean CycloneRegion. Switching between the two calls means
	''' changing that argument's type, not just the method name.
	''' </summary>
	<DispId(50)> Function GetASNZS117022011(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef Ka As Double, ByRef Kc As Double, ByRef Kl As Double, ByRef Kp As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Cat As Integer, ByRef ASCECase As Integer, ByRef Md As Double, ByRef Ms As Double, ByRef Mt As Double, ByRef Cdyn As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' UserGust comes before GustFactor here, whereas SetBOCA96 takes GustFactor first and UserGust
	''' as an optional trailing argument. Argument lists therefore cannot be copied positionally
	''' between the Get and Set forms.
	''' </summary>
	<DispId(9)> Function GetBOCA96(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef UserGust As Boolean, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' Ve, Ca and Cr take the place of WindSpeed and the exposure and importance arguments, leaving
	''' only UserExposure after them.
	''' </summary>
	<DispId(10)> Function GetBS639995(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Ve As Double, ByRef Ca As Double, ByRef Cr As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' Has no Cpw/Cpl. BuildingWidth and Us follow DirAngle, and WZero occupies the slot other
	''' members use for the wind speed. Rt, PhiZOpt and T1Opt are Integers, while UserT and
	''' DampRatio are Doubles.
	''' </summary>
	<DispId(11)> Function GetChinese2002(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef BuildingWidth As Double, ByRef Us As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WZero As Double, ByRef Rt As Integer, ByRef PhiZOpt As Integer, ByRef T1Opt As Integer, ByRef UserT As Double, ByRef DampRatio As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' Inserts UniformTaper and BHoverB0 directly after Us, which shifts every later argument of
	''' the GetChinese2002 list two places. GetChinese2010 uses this same extended list under DispId
	''' 13.
	''' </summary>
	<DispId(12)> Function GetChinese2002_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef BuildingWidth As Double, ByRef Us As Double, ByRef UniformTaper As Boolean, ByRef BHoverB0 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WZero As Double, ByRef Rt As Integer, ByRef PhiZOpt As Integer, ByRef T1Opt As Integer, ByRef UserT As Double, ByRef DampRatio As Double, ByRef UserExposure As Boolean) As Integer
	<DispId(13)> Function GetChinese2010(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef BuildingWidth As Double, ByRef Us As Double, ByRef UniformTaper As Boolean, ByRef BHoverB0 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WZero As Double, ByRef Rt As Integer, ByRef PhiZOpt As Integer, ByRef T1Opt As Integer, ByRef UserT As Double, ByRef DampRatio As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' Terrain is an Integer, while Orography, K1 and CsCd are Doubles. All of them sit between
	''' WindSpeed and the trailing UserExposure.
	''' </summary>
	<DispId(14)> Function GetEurocode12005(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Terrain As Integer, ByRef Orography As Double, ByRef K1 As Double, ByRef CsCd As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' The _1 form adds Rho as the last Double, immediately before UserExposure.
	''' </summary>
	<DispId(15)> Function GetEurocode12005_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Terrain As Integer, ByRef Orography As Double, ByRef K1 As Double, ByRef CsCd As Double, ByRef Rho As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' Returns the exposure data as separate arrays (Diaph, X, Y, MyWidth, Height) together with
	''' Num rather than as a record type, so each argument stays a plain COM-marshallable array. The
	''' arrays are ByRef, so the callee can replace the caller's array references with arrays of its
	''' own size.
	''' </summary>
	<DispId(16)> Function GetExposure(ByVal Name As String, ByRef Num As Integer, ByRef Diaph() As String, ByRef X() As Double, ByRef Y() As Double, ByRef MyWidth() As Double, ByRef Height() As Double) As Integer
	''' <summary>
	''' Same as GetExposure, with a MyDepth array inserted between MyWidth and Height.
	''' </summary>
	<DispId(54)> Function GetExposure_1(ByVal Name As String, ByRef Num As Integer, ByRef Diaph() As String, ByRef X() As Double, ByRef Y() As Double, ByRef MyWidth() As Double, ByRef MyDepth() As Double, ByRef Height() As Double) As Integer
	''' <summary>
	''' Class is a reserved word in Visual Basic, so the parameter is bracketed as [Class]. Callers
	''' using a named argument must bracket it as well.
	''' </summary>
	<DispId(17)> Function GetIS8751987(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Terrain As Integer, ByRef [Class] As Integer, ByRef K1 As Double, ByRef K3 As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' ImportanceFactor is declared Integer here, whereas the ASCE, BOCA, UBC and NBCC members
	''' declare it Double, so this argument cannot carry a fractional value. The k1 and k3 Doubles
	''' follow it.
	''' </summary>
	<DispId(62)> Function GetIS8752015(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef TerrainCategory As Integer, ByRef ImportanceFactor As Integer, ByRef k1 As Double, ByRef k3 As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' The shortest Cpw/Cpl list: only WindSpeed sits between the TopZ/BottomZ range and
	''' UserExposure.
	''' </summary>
	<DispId(18)> Function GetMexican(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' All NBCC members take Q where other members take WindSpeed. GetNBCC2005 and GetNBCC2010 have
	''' identical lists, and GetNBCC95 is the same list minus ImportanceFactor.
	''' </summary>
	<DispId(19)> Function GetNBCC2005(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer
	<DispId(20)> Function GetNBCC2010(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' Extends the GetNBCC2010 list with the Integer TerrainType and the Doubles CeWindward and
	''' CeLeeward, placed after ImportanceFactor.
	''' </summary>
	<DispId(58)> Function GetNBCC2010_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef ImportanceFactor As Double, ByRef TerrainType As Integer, ByRef CeWindward As Double, ByRef CeLeeward As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' Builds on the GetNBCC2010_1 list. It adds NBCCCase, e1 and e2 after Cpl, in the same slot
	''' the ASCE7 members use for ASCECase/ASCEe1/ASCEe2, and a TopographicFactor between GustFactor
	''' and ImportanceFactor.
	''' </summary>
	<DispId(59)> Function GetNBCC2015(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef NBCCCase As Integer, ByRef e1 As Double, ByRef e2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef TopographicFactor As Double, ByRef ImportanceFactor As Double, ByRef TerrainType As Integer, ByRef CeWindward As Double, ByRef CeLeeward As Double, ByRef UserExposure As Boolean) As Integer
	<DispId(21)> Function GetNBCC95(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' Vb fills the speed slot, followed by an Integer ExposureCategory and the Doubles ct, cd and
	''' cp.
	''' </summary>
	<DispId(56)> Function GetNTC2008(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Vb As Double, ByRef ExposureCategory As Integer, ByRef ct As Double, ByRef cd As Double, ByRef cp As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' GetUBC94 and GetUBC97 share this exact list, so only the member name and DispId choose which
	''' is read.
	''' </summary>
	<DispId(22)> Function GetUBC94(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer
	<DispId(23)> Function GetUBC97(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer
	''' <summary>
	''' Returns Diaph, FX, FY, MZ, X and Y as separate ByRef arrays together with Num, in the same
	''' style as GetExposure.
	''' </summary>
	<DispId(24)> Function GetUserLoad(ByVal Name As String, ByRef Num As Integer, ByRef Diaph() As String, ByRef FX() As Double, ByRef FY() As Double, ByRef MZ() As Double, ByRef X() As Double, ByRef Y() As Double) As Integer

	''' <summary>
	''' The Set members mirror the Get members above with ByVal arguments. Their DispIds are 24
	''' above the matching Get up to SetNBCC95, then 25 above from SetUBC94 onward because SetNone
	''' (46) sits between them. Late-bound callers dispatch by these numbers, so renumbering or
	''' reusing one breaks them.
	''' </summary>
	<DispId(25)> Function SetAPI4F2008(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal SSLFactor As Double) As Integer
	<DispId(26)> Function SetAPI4F2008_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal SSLFactor As Double, ByVal ShieldingFactor As Double) As Integer
	''' <summary>
	''' Omitting the two trailing optionals gives SolidGrossRatio 0.2 and UserExposure False.
	''' Because optionals fill positionally, setting UserExposure to True also means passing
	''' SolidGrossRatio, for example 0.2 then True, unless named arguments are used.
	''' </summary>
	<DispId(27)> Function SetASCE702(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal ASCECase As Integer, ByVal ASCEe1 As Double, ByVal ASCEe2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, ByVal Kd As Double, Optional ByVal SolidGrossRatio As Double = 0.2, Optional ByVal UserExposure As Boolean = False) As Integer
	<DispId(28)> Function SetASCE705(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal ASCECase As Integer, ByVal ASCEe1 As Double, ByVal ASCEe2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, ByVal Kd As Double, Optional ByVal SolidGrossRatio As Double = 0.2, Optional ByVal UserExposure As Boolean = False) As Integer
	<DispId(29)> Function SetASCE710(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal ASCECase As Integer, ByVal ASCEe1 As Double, ByVal ASCEe2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, ByVal Kd As Double, Optional ByVal SolidGrossRatio As Double = 0.2, Optional ByVal UserExposure As Boolean = False) As Integer
	''' <summary>
	''' Only UserExposure is optional, defaulting to False. Kzt, Kd and the ASCECase group do not
	''' appear in this list.
	''' </summary>
	<DispId(30)> Function SetASCE788(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal GustFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	<DispId(31)> Function SetASCE795(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	''' <summary>
	''' UserExposure is the only optional argument, so all eighteen arguments after Name up to Cdyn
	''' must be supplied.
	''' </summary>
	<DispId(32)> Function SetASNZS117022002(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal Ka As Double, ByVal Kc As Double, ByVal Kl As Double, ByVal Kp As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Cat As Integer, ByVal CycloneRegion As Boolean, ByVal Md As Double, ByVal Ms As Double, ByVal Mt As Double, ByVal Cdyn As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	<DispId(51)> Function SetASNZS117022011(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal Ka As Double, ByVal Kc As Double, ByVal Kl As Double, ByVal Kp As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Cat As Integer, ByVal ASCECase As Integer, ByVal Md As Double, ByVal Ms As Double, ByVal Mt As Double, ByVal Cdyn As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	''' <summary>
	''' Two optionals trail the list: UserGust, then UserExposure, both defaulting to False. Passing
	''' GustFactor, False, True sets UserExposure to True while leaving UserGust False.
	''' </summary>
	<DispId(33)> Function SetBOCA96(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal GustFactor As Double, Optional ByVal UserGust As Boolean = False, Optional ByVal UserExposure As Boolean = False) As Integer
	<DispId(34)> Function SetBS639995(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Ve As Double, ByVal Ca As Double, ByVal Cr As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	''' <summary>
	''' Same argument order as GetChinese2002 but ByVal. Integer options Rt, PhiZOpt and T1Opt
	''' precede UserT and DampRatio, and UserExposure alone is optional.
	''' </summary>
	<DispId(35)> Function SetChinese2002(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal BuildingWidth As Double, ByVal Us As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WZero As Double, ByVal Rt As Integer, ByVal PhiZOpt As Integer, ByVal T1Opt As Integer, ByVal UserT As Double, ByVal DampRatio As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	<DispId(36)> Function SetChinese2002_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal BuildingWidth As Double, ByVal Us As Double, ByVal UniformTaper As Boolean, ByVal BHoverB0 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WZero As Double, ByVal Rt As Integer, ByVal PhiZOpt As Integer, ByVal T1Opt As Integer, ByVal UserT As Double, ByVal DampRatio As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	<DispId(37)> Function SetChinese2010(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal BuildingWidth As Double, ByVal Us As Double, ByVal UniformTaper As Boolean, ByVal BHoverB0 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WZero As Double, ByVal Rt As Integer, ByVal PhiZOpt As Integer, ByVal T1Opt As Integer, ByVal UserT As Double, ByVal DampRatio As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	<DispId(38)> Function SetEurocode12005(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Terrain As Integer, ByVal Orography As Double, ByVal K1 As Double, ByVal CsCd As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	<DispId(39)> Function SetEurocode12005_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Terrain As Integer, ByVal Orography As Double, ByVal K1 As Double, ByVal CsCd As Double, ByVal Rho As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	''' <summary>
	''' Takes one Diaph's values per call, while GetExposure returns all of them as arrays. The
	''' width parameter is named Width here rather than MyWidth.
	''' </summary>
	<DispId(40)> Function SetExposure(ByVal Name As String, ByVal Diaph As String, ByVal X As Double, ByVal Y As Double, ByVal Width As Double, ByVal Height As Double) As Integer
	''' <summary>
	''' Adds Depth between Width and Height, matching the MyDepth array that GetExposure_1 returns.
	''' </summary>
	<DispId(55)> Function SetExposure_1(ByVal Name As String, ByVal Diaph As String, ByVal X As Double, ByVal Y As Double, ByVal Width As Double, ByVal Depth As Double, ByVal Height As Double) As Integer
	<DispId(41)> Function SetIS8751987(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Terrain As Integer, ByVal [Class] As Integer, ByVal K1 As Double, ByVal K3 As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	''' <summary>
	''' ImportanceFactor is Integer, as in GetIS8752015, so a value such as 1.15 cannot be passed
	''' through unchanged.
	''' </summary>
	<DispId(63)> Function SetIS8752015(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal TerrainCategory As Integer, ByVal ImportanceFactor As Integer, ByVal k1 As Double, ByVal k3 As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	<DispId(42)> Function SetMexican(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	<DispId(43)> Function SetNBCC2005(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	<DispId(44)> Function SetNBCC2010(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	<DispId(60)> Function SetNBCC2010_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal ImportanceFactor As Double, ByVal TerrainType As Integer, ByVal CeWindward As Double, ByVal CeLeeward As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	''' <summary>
	''' The longest Set list: eighteen required arguments after Name, with UserExposure as the only
	''' optional.
	''' </summary>
	<DispId(61)> Function SetNBCC2015(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal NBCCCase As Integer, ByVal e1 As Double, ByVal e2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal TopographicFactor As Double, ByVal ImportanceFactor As Double, ByVal TerrainType As Integer, ByVal CeWindward As Double, ByVal CeLeeward As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	<DispId(45)> Function SetNBCC95(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	''' <summary>
	''' Takes only Name. It is the single Set member that has no Get counterpart and carries no wind
	''' parameters.
	''' </summary>
	<DispId(46)> Function SetNone(ByVal Name As String) As Integer
	<DispId(57)> Function SetNTC2008(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Vb As Double, ByVal ExposureCategory As Integer, ByVal ct As Double, ByVal cd As Double, ByVal cp As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	<DispId(47)> Function SetUBC94(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	<DispId(48)> Function SetUBC97(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer
	''' <summary>
	''' Accepts one Diaph with its FX, FY, MZ, X and Y per call, while GetUserLoad returns them all
	''' as arrays. Unlike SetExposure, it has no _1 form.
	''' </summary>
	<DispId(49)> Function SetUserLoad(ByVal Name As String, ByVal Diaph As String, ByVal FX As Double, ByVal FY As Double, ByVal MZ As Double, ByVal X As Double, ByVal Y As Double) As Integer
End Interface
