' Declares the COM contract for named functions whose values come from a code-specific parameter
' set (the section comments name each code), from a file, or from a user table of periods and
' values. Every member takes the function Name by value and returns an Integer; the data itself
' never comes back as the return value. Get members return their values through ByRef parameters.
' The matching Set member takes the same values by value, in the same order. A caller can
' therefore read a function with a Get, change some values, and write it back with the paired Set
' under the same Name.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' The Guid fixes the interface identity that COM clients bind to, and each DispId fixes a member's
''' dispatch number. DispIds 1 to 74 each appear exactly once, in no particular declaration order.
''' Getters 1 to 25 pair with setters 26 to 50, each setter 25 above its getter; above 50, pairs sit
''' close together instead. A .NET interface exposed to COM is dual by default, so early-bound
''' clients also depend on declaration order. New members therefore belong at the end, and existing
''' names, DispIds and signatures should stay as they are.
''' </summary>
<Guid("0067d35b-debf-442a-9083-36c2b786be02")> _
Public Interface cFunctionRS


	' NTC2008

	<DispId(57)> _
	Function GetNTC2008(ByVal Name As String, ByRef ParamsOption As Integer, ByRef Latitude As Double, ByRef Longitude As Double, ByRef Island As Integer, ByRef LimitState As Integer, ByRef UsageClass As Integer, ByRef NomLife As Double, ByRef PeakAccel As Double, ByRef F0 As Double, ByRef Tcs As Double, ByRef SpecType As Integer, ByRef SoilType As Integer, ByRef Topography As Integer, ByRef hRatio As Double, ByRef Damping As Double, ByRef q As Double) As Integer

	''' <summary>
	''' Takes the same sixteen values, in the same order, that GetNTC2008 returns, so a
	''' read-modify-write round trip can pass them straight through. In most members the damping
	''' value is called DampRatio and comes last. Here it is called Damping and is followed by q, so
	''' an argument list copied positionally from a DampRatio-last member would put the damping
	''' value into the wrong slot.
	''' </summary>
	<DispId(58)> _
	Function SetNTC2008(ByVal Name As String, ByVal ParamsOption As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Island As Integer, ByVal LimitState As Integer, ByVal UsageClass As Integer, ByVal NomLife As Double, ByVal PeakAccel As Double, ByVal F0 As Double, ByVal Tcs As Double, ByVal SpecType As Integer, ByVal SoilType As Integer, ByVal Topography As Integer, ByVal hRatio As Double, ByVal Damping As Double, ByVal q As Double) As Integer

	' AS 1170-2007

	<DispId(3)> _
	Function GetAS11702007(ByVal Name As String, ByRef AS2007SiteClass As Integer, ByRef AS2007Kp As Double, ByRef AS2007Z As Double, ByRef AS2007Sp As Double, ByRef AS2007Mu As Double, ByRef DampRatio As Double) As Integer

	' BOCA 96

	<DispId(4)> _
	Function GetBOCA96(ByVal Name As String, ByRef BOCA96Aa As Double, ByRef BOCA96Av As Double, ByRef BOCA96S As Double, ByRef BOCA96R As Double, ByRef DampRatio As Double) As Integer

	' Chinese 2010

	<DispId(6)> _
	Function GetChinese2010(ByVal Name As String, ByRef JGJ32002AlphaMax As Double, ByRef JGJ32002SI As Integer, ByRef JGJ32002Tg As Double, ByRef JGJ32002PTDF As Double, ByRef DampRatio As Double) As Integer

	' CJJ166-2011

	<DispId(63)> _
	Function GetCJJ1662011(ByVal Name As String, ByRef Direction As Integer, ByRef PeakAccel As Double, ByRef Tg As Double, ByRef DampRatio As Double) As Integer

	' EuroCode 8

	<DispId(9)> _
	Function GetEuroCode8(ByVal Name As String, ByRef EuroCode8Ag As Double, ByRef EuroCode8S As Integer, ByRef EuroCode8N As Double, ByRef DampRatio As Double) As Integer

	''' <summary>
	''' Returns six values through ByRef parameters, and each argument must be a variable. When VB
	''' passes a literal or an expression to a ByRef parameter, it uses a temporary, and the value
	''' written back is lost. This member lists GroundType before SpectrumType. Both are Integer,
	''' while GetEurocode82004_1 lists SpectrumType first, so swapping the two positionally still
	''' compiles.
	''' </summary>
	<DispId(10)> _
	Function GetEurocode82004(ByVal Name As String, ByRef EURO2004GroundType As Integer, ByRef EURO2004SpectrumType As Integer, ByRef EURO2004Ag As Double, ByRef EURO2004Beta As Double, ByRef EURO2004Q As Double, ByRef DampRatio As Double) As Integer

	''' <summary>
	''' Extended form of GetEurocode82004 with thirteen values: it adds Country, Direction, S,
	''' AvgOverAg, Tb, Tc and Td. Ag, Beta, Q and DampRatio keep the same relative order as in the
	''' shorter form. Both forms stay declared, under DispIds 10 and 11, so a caller chooses the
	''' list it needs by the member it calls.
	''' </summary>
	<DispId(11)> _
	Function GetEurocode82004_1(ByVal Name As String, ByRef EURO2004Country As Integer, ByRef EURO2004Direction As Integer, ByRef EURO2004SpectrumType As Integer, ByRef EURO2004GroundType As Integer, ByRef EURO2004Ag As Double, ByRef EURO2004S As Double, ByRef EURO2004AvgOverAg As Double, ByRef EURO2004Tb As Double, ByRef EURO2004Tc As Double, ByRef EURO2004Td As Double, ByRef EURO2004Beta As Double, ByRef EURO2004Q As Double, ByRef DampRatio As Double) As Integer

	' From File

	<DispId(12)> _
	Function GetFromFile(ByVal Name As String, ByRef FileName As String, ByRef HeadLines As Integer, ByRef DampRatio As Double, ByRef ValueType As Integer) As Integer

	' IBC-2003

	<DispId(13)> _
	Function GetIBC2003(ByVal Name As String, ByRef Ss As Double, ByRef S1 As Double, ByRef DampRatio As Double) As Integer

	' IBC-2006

	<DispId(14)> _
	Function GetIBC2006(ByVal Name As String, ByRef IBC2006Option As Integer, ByRef Latitude As Double, ByRef Longitude As Double, ByRef ZipCode As String, ByRef Ss As Double, ByRef S1 As Double, ByRef Tl As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double, ByRef DampRatio As Double) As Integer

	' IBC-2009

	<DispId(51)> _
	Function GetIBC2009(ByVal Name As String, ByRef IBC2009Option As Integer, ByRef Latitude As Double, ByRef Longitude As Double, ByRef ZipCode As String, ByRef Ss As Double, ByRef S1 As Double, ByRef Tl As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double, ByRef DampRatio As Double) As Integer

	' IBC-2012

	<DispId(52)> _
	Function GetIBC2012(ByVal Name As String, ByRef IBC2012Option As Integer, ByRef Latitude As Double, ByRef Longitude As Double, ByRef ZipCode As String, ByRef Ss As Double, ByRef S1 As Double, ByRef Tl As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double, ByRef DampRatio As Double) As Integer

	' IS 1893:2002

	<DispId(15)> _
	Function GetIS18932002(ByVal Name As String, ByRef INZ As Double, ByRef INS As Integer, ByRef DampRatio As Double) As Integer

	' Italian 3274

	<DispId(16)> _
	Function GetItalian3274(ByVal Name As String, ByRef ItalAg As Double, ByRef ItalSoilType As Integer, ByRef ItalQ As Double, ByRef ItalLevel As Double, ByRef DampRatio As Double) As Integer

	' JTGB02-2013

	<DispId(61)> _
	Function GetJTGB022013(ByVal Name As String, ByRef Direction As Integer, ByRef PeakAccel As Double, ByRef Tg As Double, ByRef Ci As Double, ByRef Cs As Double, ByRef DampRatio As Double) As Integer

	' NBCC 2005

	<DispId(17)> _
	Function GetNBCC2005(ByVal Name As String, ByRef PGA As Double, ByRef S02 As Double, ByRef S05 As Double, ByRef S1 As Double, ByRef S2 As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double, ByRef DampRatio As Double) As Integer

	' NBCC 2010

	<DispId(65)> _
	Function GetNBCC2010(ByVal Name As String, ByRef PGA As Double, ByRef S02 As Double, ByRef S05 As Double, ByRef S1 As Double, ByRef S2 As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double, ByRef DampRatio As Double) As Integer

	' NBCC 2015

	<DispId(66)> _
	Function GetNBCC2015(ByVal Name As String, ByRef PGA As Double, ByRef S02 As Double, ByRef S05 As Double, ByRef S1 As Double, ByRef S2 As Double, ByRef S5 As Double, ByRef S10 As Double, ByRef SiteClass As Integer, ByRef F02 As Double, ByRef F05 As Double, ByRef F1 As Double, ByRef F2 As Double, ByRef F5 As Double, ByRef F10 As Double, ByRef DampRatio As Double) As Integer

	' NBCC 95

	<DispId(18)> _
	Function GetNBCC95(ByVal Name As String, ByRef Zvr As Double, ByRef Za As Integer, ByRef Zv As Integer, ByRef DampRatio As Double) As Integer

	' NEHRP-97

	<DispId(20)> _
	Function GetNEHRP97(ByVal Name As String, ByRef NEHRP97Ss As Double, ByRef NEHRP97S1 As Double, ByRef DampRatio As Double) As Integer

	' NZS1170.5

	<DispId(21)> _
	Function GetNZS11702004(ByVal Name As String, ByRef NZS2004SiteClass As Integer, ByRef NZS2004Z As Double, ByRef NZS2004R As Double, ByRef NZS2004Dist As Double, ByRef DampRatio As Double) As Integer

	' NZS 4203-1992

	<DispId(22)> _
	Function GetNZS42031992(ByVal Name As String, ByRef NZS4203SF As Double, ByRef NZS4203S As Integer, ByRef DampRatio As Double) As Integer

	' SP 14133302014

	<DispId(59)> _
	Function GetSP14133302014(ByVal Name As String, ByRef Direction As Integer, ByRef Seismicity As Integer, ByRef SoilCat As Integer, ByRef K0Factor As Double, ByRef K1Factor As Double, ByRef KPsiFactor As Double, ByRef NonlinearSoil As Boolean, ByRef ASoil As Double, ByRef DampRatio As Double) As Integer

	' UBC-94

	<DispId(23)> _
	Function GetUBC94(ByVal Name As String, ByRef UBC94Z As Double, ByRef UBC94S As Integer, ByRef DampRatio As Double) As Integer

	' UBC-97

	<DispId(24)> _
	Function GetUBC97(ByVal Name As String, ByRef UBC97Ca As Double, ByRef UBC97Cv As Double, ByRef DampRatio As Double) As Integer

	' User

	<DispId(25)> _
	Function GetUser(ByVal Name As String, ByRef NumberItems As Integer, ByRef Period() As Double, ByRef Value() As Double, ByRef DampRatio As Double) As Integer

	' AS 1170-2007

	<DispId(28)> _
	Function SetAS11702007(ByVal Name As String, ByVal AS2007SiteClass As Integer, ByVal AS2007Kp As Double, ByVal AS2007Z As Double, ByVal AS2007Sp As Double, ByVal AS2007Mu As Double, ByVal DampRatio As Double) As Integer

	' BOCA 96

	<DispId(29)> _
	Function SetBOCA96(ByVal Name As String, ByVal BOCA96Aa As Double, ByVal BOCA96Av As Double, ByVal BOCA96S As Double, ByVal BOCA96R As Double, ByVal DampRatio As Double) As Integer

	' Chinese 2002

	<DispId(30)> _
	Function SetChinese2002(ByVal Name As String, ByVal JGJ32002AlphaMax As Double, ByVal JGJ32002SI As Integer, ByVal JGJ32002Tg As Double, ByVal JGJ32002PTDF As Double, ByVal DampRatio As Double) As Integer

	' Chinese 2010

	<DispId(31)> _
	Function SetChinese2010(ByVal Name As String, ByVal JGJ32002AlphaMax As Double, ByVal JGJ32002SI As Integer, ByVal JGJ32002Tg As Double, ByVal JGJ32002PTDF As Double, ByVal DampRatio As Double) As Integer

	' CJJ166-2011

	<DispId(64)> _
	Function SetCJJ1662011(ByVal Name As String, ByVal Direction As Integer, ByVal PeakAccel As Double, ByVal Tg As Double, ByVal DampRatio As Double) As Integer

	' EuroCode 8

	<DispId(34)> _
	Function SetEuroCode8(ByVal Name As String, ByVal EuroCode8Ag As Double, ByVal EuroCode8S As Integer, ByVal EuroCode8N As Double, ByVal DampRatio As Double) As Integer

	''' <summary>
	''' Set counterpart of GetEurocode82004, taking the same six values by value in the same order,
	''' with GroundType first. Its DispId 35 is the getter's 10 plus 25, like every getter and
	''' setter pair in the 1 to 50 range.
	''' </summary>
	<DispId(35)> _
	Function SetEurocode82004(ByVal Name As String, ByVal EURO2004GroundType As Integer, ByVal EURO2004SpectrumType As Integer, ByVal EURO2004Ag As Double, ByVal EURO2004Beta As Double, ByVal EURO2004Q As Double, ByVal DampRatio As Double) As Integer

	''' <summary>
	''' Accepts the thirteen values of GetEurocode82004_1 by value, in the same order. The first
	''' four are Integer and the remaining nine are Double. In a calling file with Option Strict
	''' Off, a Double passed into one of the leading Integer slots is converted silently with
	''' banker's rounding, so 2.5 arrives as 2 and 3.5 as 4.
	''' </summary>
	<DispId(36)> _
	Function SetEurocode82004_1(ByVal Name As String, ByVal EURO2004Country As Integer, ByVal EURO2004Direction As Integer, ByVal EURO2004SpectrumType As Integer, ByVal EURO2004GroundType As Integer, ByVal EURO2004Ag As Double, ByVal EURO2004S As Double, ByVal EURO2004AvgOverAg As Double, ByVal EURO2004Tb As Double, ByVal EURO2004Tc As Double, ByVal EURO2004Td As Double, ByVal EURO2004Beta As Double, ByVal EURO2004Q As Double, ByVal DampRatio As Double) As Integer

	' From File

	<DispId(37)> _
	Function SetFromFile(ByVal Name As String, ByVal FileName As String, ByVal HeadLines As Integer, ByVal DampRatio As Double, Optional ByVal ValueType As Integer = 2) As Integer

	' IBC-2003

	<DispId(38)> _
	Function SetIBC2003(ByVal Name As String, ByVal Ss As Double, ByVal S1 As Double, ByVal DampRatio As Double) As Integer

	' IBC-2006

	<DispId(39)> _
	Function SetIBC2006(ByVal Name As String, ByVal IBC2006Option As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal ZipCode As String, ByVal Ss As Double, ByVal S1 As Double, ByVal Tl As Double, ByVal SiteClass As Integer, ByVal Fa As Double, ByVal Fv As Double, ByVal DampRatio As Double) As Integer

	' IBC-2009

	<DispId(53)> _
	Function SetIBC2009(ByVal Name As String, ByVal IBC2009Option As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal ZipCode As String, ByVal Ss As Double, ByVal S1 As Double, ByVal Tl As Double, ByVal SiteClass As Integer, ByVal Fa As Double, ByVal Fv As Double, ByVal DampRatio As Double) As Integer

	' IBC-2012

	<DispId(54)> _
	Function SetIBC2012(ByVal Name As String, ByVal IBC2012Option As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal ZipCode As String, ByVal Ss As Double, ByVal S1 As Double, ByVal Tl As Double, ByVal SiteClass As Integer, ByVal Fa As Double, ByVal Fv As Double, ByVal DampRatio As Double) As Integer

	' IS 1893:2002

	<DispId(40)> _
	Function SetIS18932002(ByVal Name As String, ByVal INZ As Double, ByVal INS As Integer, ByVal DampRatio As Double) As Integer

	' Italian 3274

	<DispId(41)> _
	Function SetItalian3274(ByVal Name As String, ByVal ItalAg As Double, ByVal ItalSoilType As Integer, ByVal ItalQ As Double, ByVal ItalLevel As Double, ByVal DampRatio As Double) As Integer

	' JTGB02-2013

	<DispId(62)> _
	Function SetJTGB022013(ByVal Name As String, ByVal Direction As Integer, ByVal PeakAccel As Double, ByVal Tg As Double, ByVal Ci As Double, ByVal Cs As Double, ByVal DampRatio As Double) As Integer

	' NBCC 2005

	<DispId(42)> _
	Function SetNBCC2005(ByVal Name As String, ByVal PGA As Double, ByVal S02 As Double, ByVal S05 As Double, ByVal S1 As Double, ByVal S2 As Double, ByVal SiteClass As Integer, ByVal Fa As Double, ByVal Fv As Double, ByVal DampRatio As Double) As Integer

	' NBCC 2010

	<DispId(67)> _
	Function SetNBCC2010(ByVal Name As String, ByVal PGA As Double, ByVal S02 As Double, ByVal S05 As Double, ByVal S1 As Double, ByVal S2 As Double, ByVal SiteClass As Integer, ByVal Fa As Double, ByVal Fv As Double, ByVal DampRatio As Double) As Integer

	' NBCC 2015

	<DispId(68)> _
	Function SetNBCC2015(ByVal Name As String, ByVal PGA As Double, ByVal S02 As Double, ByVal S05 As Double, ByVal S1 As Double, ByVal S2 As Double, ByVal S5 As Double, ByVal S10 As Double, ByVal SiteClass As Integer, ByVal F02 As Double, ByVal F05 As Double, ByVal F1 As Double, ByVal F2 As Double, ByVal F5 As Double, ByVal F10 As Double, ByVal DampRatio As Double) As Integer

	' NBCC 95

	<DispId(43)> _
	Function SetNBCC95(ByVal Name As String, ByVal Zvr As Double, ByVal Za As Integer, ByVal Zv As Integer, ByVal DampRatio As Double) As Integer

	' NEHRP-97

	<DispId(45)> _
	Function SetNEHRP97(ByVal Name As String, ByVal NEHRP97Ss As Double, ByVal NEHRP97S1 As Double, ByVal DampRatio As Double) As Integer

	' NZS1170.5

	<DispId(46)> _
	Function SetNZS11702004(ByVal Name As String, ByVal NZS2004SiteClass As Integer, ByVal NZS2004Z As Double, ByVal NZS2004R As Double, ByVal NZS2004Dist As Double, ByVal DampRatio As Double) As Integer

	' NZS 4203-1992

	<DispId(47)> _
	Function SetNZS42031992(ByVal Name As String, ByVal NZS4203SF As Double, ByVal NZS4203S As Integer, ByVal DampRatio As Double) As Integer

	' SP 14133302014

	<DispId(60)> _
	Function SetSP14133302014(ByVal Name As String, ByVal Direction As Integer, ByVal Seismicity As Integer, ByVal SoilCat As Integer, ByVal K0Factor As Double, ByVal K1Factor As Double, ByVal KPsiFactor As Double, ByVal NonlinearSoil As Boolean, ByVal ASoil As Double, ByVal DampRatio As Double) As Integer

	' UBC-94

	<DispId(48)> _
	Function SetUBC94(ByVal Name As String, ByVal UBC94Z As Double, ByVal UBC94S As Integer, ByVal DampRatio As Double) As Integer

	' UBC-97

	<DispId(49)> _
	Function SetUBC97(ByVal Name As String, ByVal UBC97Ca As Double, ByVal UBC97Cv As Double, ByVal DampRatio As Double) As Integer

	' User

	<DispId(50)> _
	Function SetUser(ByVal Name As String, ByVal NumberItems As Integer, ByRef Period() As Double, ByRef Value() As Double, ByVal DampRatio As Double) As Integer

	' AASHTO-2006	

	<DispId(1)> _
	Function GetAASHTO2006(ByVal Name As String, ByRef AASHTO2006A As Double, ByRef AASHTO2006SoilProfileType As Integer, ByRef DampRatio As Double) As Integer

	''' <summary>
	''' Returns twelve values, including ZipCode as a ByRef String. Because .NET strings are
	''' immutable, the caller's variable is pointed at a new string rather than changed in place.
	''' The list has the same shape as GetAASHTO2012: Option, Latitude, Longitude, ZipCode, Ss, S1,
	''' PGA, SiteClass, Fa, Fv, FPGA, DampRatio. Code written for one can therefore target the other
	''' by changing only the member called.
	''' </summary>
	<DispId(2)> _
	Function GetAASHTO2007(ByVal Name As String, ByRef AASHTO2007Option As Integer, ByRef AASHTO2007Latitude As Double, ByRef AASHTO2007Longitude As Double, ByRef AASHTO2007ZipCode As String, ByRef AASHTO2007Ss As Double, ByRef AASHTO2007S1 As Double, ByRef AASHTO2007PGA As Double, ByRef AASHTO2007SiteClass As Integer, ByRef AASHTO2007Fa As Double, ByRef AASHTO2007Fv As Double, ByRef AASHTO2007FPGA As Double, ByRef DampRatio As Double) As Integer

	''' <summary>
	''' Matches GetAASHTO2007 position for position; only the AASHTO2012 prefix on the parameter
	''' names differs. Its DispId 55 lies above 50, so it does not follow the add-25 pairing. Its
	''' setter is 56, immediately after it.
	''' </summary>
	<DispId(55)> _
	Function GetAASHTO2012(ByVal Name As String, ByRef AASHTO2012Option As Integer, ByRef AASHTO2012Latitude As Double, ByRef AASHTO2012Longitude As Double, ByRef AASHTO2012ZipCode As String, ByRef AASHTO2012Ss As Double, ByRef AASHTO2012S1 As Double, ByRef AASHTO2012PGA As Double, ByRef AASHTO2012SiteClass As Integer, ByRef AASHTO2012Fa As Double, ByRef AASHTO2012Fv As Double, ByRef AASHTO2012FPGA As Double, ByRef DampRatio As Double) As Integer

	' Chinese 2002

	<DispId(5)> _
	Function GetChinese2002(ByVal Name As String, ByRef JGJ32002AlphaMax As Double, ByRef JGJ32002SI As Integer, ByRef JGJ32002Tg As Double, ByRef JGJ32002PTDF As Double, ByRef DampRatio As Double) As Integer

	' Chinese GB50111-2006

	<DispId(7)> _
	Function GetChineseGB501112006(ByVal Name As String, ByRef GB501112006A As Double, ByRef GB501112006SI As Integer, ByRef GB501112006Tg As Double, ByRef DampRatio As Double) As Integer

	' Chinese JTG TB02-01-2008

	<DispId(8)> _
	Function GetChineseJTGTB02012008(ByVal Name As String, ByRef JTGTB02012008A As Double, ByRef JTGTB02012008SI As Integer, ByRef JTGTB02012008Tg As Double, ByRef JTGTB02012008Ci As Double, ByRef JTGTB02012008Cs As Double, ByRef JTGTB02012008Dir As Double, ByRef DampRatio As Double) As Integer

	' NCHRP 2007

	<DispId(19)> _
	Function GetNCHRP2007(ByVal Name As String, ByRef NCHRP2007Option As Integer, ByRef NCHRP2007Latitude As Double, ByRef NCHRP2007Longitude As Double, ByRef NCHRP2007ZipCode As String, ByRef NCHRP2007SS As Double, ByRef NCHRP2007S1 As Double, ByRef NCHRP2007SiteClass As Integer, ByRef NCHRP2007Fa As Double, ByRef NCHRP2007Fv As Double, ByRef DampRatio As Double) As Integer

	' AASHTO-2006

	<DispId(26)> _
	Function SetAASHTO2006(ByVal Name As String, ByVal AASHTO2006A As Double, ByVal AASHTO2006SoilProfileType As Integer, ByVal DampRatio As Double) As Integer

	''' <summary>
	''' Takes by value the twelve values that GetAASHTO2007 returns, in the same order. None has a
	''' default, so every call supplies Option, Latitude, Longitude, ZipCode and the rest together.
	''' SiteClass is the only Integer after the ZipCode String, in eighth place among the Doubles.
	''' </summary>
	<DispId(27)> _
	Function SetAASHTO2007(ByVal Name As String, ByVal AASHTO2007Option As Integer, ByVal AASHTO2007Latitude As Double, ByVal AASHTO2007Longitude As Double, ByVal AASHTO2007ZipCode As String, ByVal AASHTO2007Ss As Double, ByVal AASHTO2007S1 As Double, ByVal AASHTO2007PGA As Double, ByVal AASHTO2007SiteClass As Integer, ByVal AASHTO2007Fa As Double, ByVal AASHTO2007Fv As Double, ByVal AASHTO2007FPGA As Double, ByVal DampRatio As Double) As Integer

	''' <summary>
	''' Mirrors SetAASHTO2007 parameter for parameter, differing only in the AASHTO2012 name prefix.
	''' That prefix matters to callers using named arguments, because in VB and through IDispatch a
	''' named argument must match the declared parameter name exactly.
	''' </summary>
	<DispId(56)> _
	Function SetAASHTO2012(ByVal Name As String, ByVal AASHTO2012Option As Integer, ByVal AASHTO2012Latitude As Double, ByVal AASHTO2012Longitude As Double, ByVal AASHTO2012ZipCode As String, ByVal AASHTO2012Ss As Double, ByVal AASHTO2012S1 As Double, ByVal AASHTO2012PGA As Double, ByVal AASHTO2012SiteClass As Integer, ByVal AASHTO2012Fa As Double, ByVal AASHTO2012Fv As Double, ByVal AASHTO2012FPGA As Double, ByVal DampRatio As Double) As Integer

	' Chinese GB50111-2006

	<DispId(32)> _
	Function SetChineseGB501112006(ByVal Name As String, ByVal GB501112006A As Double, ByVal GB501112006SI As Integer, ByVal GB501112006Tg As Double, ByVal DampRatio As Double) As Integer

	' Chinese JTG TB02-01-2008

	<DispId(33)> _
	Function SetChineseJTGTB02012008(ByVal Name As String, ByVal JTGTB02012008A As Double, ByVal JTGTB02012008SI As Integer, ByVal JTGTB02012008Tg As Double, ByVal JTGTB02012008Ci As Double, ByVal JTGTB02012008Cs As Double, ByVal JTGTB02012008Dir As Double, ByVal DampRatio As Double) As Integer

	' NCHRP 2007

	<DispId(44)> _
	Function SetNCHRP2007(ByVal Name As String, ByVal NCHRP2007Option As Integer, ByVal NCHRP2007Latitude As Double, ByVal NCHRP2007Longitude As Double, ByVal NCHRP2007ZipCode As String, ByVal NCHRP2007Ss As Double, ByVal NCHRP2007S1 As Double, ByVal NCHRP2007SiteClass As Integer, ByVal NCHRP2007Fa As Double, ByVal NCHRP2007Fv As Double, ByVal DampRatio As Double) As Integer

	' NTC-2018

	<DispId(69)> _
	Function GetNTC2018(ByVal Name As String, ByRef ParamsOption As Integer, ByRef Latitude As Double, ByRef Longitude As Double, ByRef Island As Integer, ByRef LimitState As Integer, ByRef UsageClass As Integer, ByRef NomLife As Double, ByRef PeakAccel As Double, ByRef F0 As Double, ByRef Tcs As Double, ByRef SpecType As Integer, ByRef SoilType As Integer, ByRef Topography As Integer, ByRef hRatio As Double, ByRef Damping As Double, ByRef q As Double) As Integer

	''' <summary>
	''' Has exactly the parameter list of SetNTC2008, so switching a caller between the two needs no
	''' change to its arguments. Its DispIds, 69 and 70, sit apart from the 2008 pair's 57 and 58.
	''' Island, LimitState, UsageClass, SpecType, SoilType and Topography are Integer; NomLife,
	''' PeakAccel, F0, Tcs, hRatio, Damping and q are Double, as are Latitude and Longitude.
	''' </summary>
	<DispId(70)> _
	Function SetNTC2018(ByVal Name As String, ByVal ParamsOption As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Island As Integer, ByVal LimitState As Integer, ByVal UsageClass As Integer, ByVal NomLife As Double, ByVal PeakAccel As Double, ByVal F0 As Double, ByVal Tcs As Double, ByVal SpecType As Integer, ByVal SoilType As Integer, ByVal Topography As Integer, ByVal hRatio As Double, ByVal Damping As Double, ByVal q As Double) As Integer

    ' Members of the newer edition that the bridge API (003) implements; DispIds follow on.
    <System.Runtime.InteropServices.DispId(71)> Function GetJTGT2231012020(ByVal Name As String,  ByRef PeakAccel As Double,  ByRef Tg As Double,  ByRef Ci As Double,  ByRef Cs As Double,  ByRef DampRatio As Double) As Integer
    ''' <summary>
    ''' Extends GetNZS11702004 in two ways. It inserts NZS2004SpectrumType ahead of SiteClass, and
    ''' it adds NZS2004ConsiderTSite and NZS2004TSite just before DampRatio. Every shared field
    ''' therefore moves by at least one position, so an older call cannot be converted simply by
    ''' appending arguments.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(72)> Function GetNZS11702004_1(ByVal Name As String,  ByRef NZS2004SpectrumType As Integer,  ByRef NZS2004SiteClass As Integer,  ByRef NZS2004Z As Double,  ByRef NZS2004R As Double,  ByRef NZS2004Dist As Double,  ByRef NZS2004ConsiderTSite As Boolean,  ByRef NZS2004TSite As Double,  ByRef DampRatio As Double) As Integer
    ''' <summary>
    ''' Unlike SetJTGB022013, this member takes no Direction argument: PeakAccel, Tg, Ci, Cs and
    ''' DampRatio follow Name directly. Arguments copied from the older call must drop Direction, or
    ''' every value lands one slot off and the last one is left over.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(73)> Function SetJTGT2231012020(ByVal Name As String,  ByVal PeakAccel As Double,  ByVal Tg As Double,  ByVal Ci As Double,  ByVal Cs As Double,  ByVal DampRatio As Double) As Integer
    ''' <summary>
    ''' Takes the eight values of GetNZS11702004_1 by value, in the same order. The Boolean
    ''' ConsiderTSite sits between Dist and TSite. In a calling file with Option Strict Off, a
    ''' number passed there converts to True whenever it is nonzero, so 0.5 arrives as True and only
    ''' 0 gives False.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(74)> Function SetNZS11702004_1(ByVal Name As String,  ByVal NZS2004SpectrumType As Integer,  ByVal NZS2004SiteClass As Integer,  ByVal NZS2004Z As Double,  ByVal NZS2004R As Double,  ByVal NZS2004Dist As Double,  ByVal NZS2004ConsiderTSite As Boolean,  ByVal NZS2004TSite As Double,  ByVal DampRatio As Double) As Integer
End Interface
