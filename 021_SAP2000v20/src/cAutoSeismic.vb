' Declares a COM-visible contract for reading and writing the settings of a named item under many
' alternative parameter sets, with one Get and one Set method per set. Each Get method takes Name
' ByVal and writes the other values into ByRef arguments. Its Set partner takes those values
' ByVal, in the same order and with the same types. Every member returns an Integer, so any other
' result comes back only through ByRef parameters. User loads and diaphragm eccentricity overrides
' differ from the rest: their getters return arrays, while their setters write one diaphragm per
' call.
Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' The Guid fixes the COM interface identifier that compiled clients bind to. Changing it, or
''' changing any member signature while keeping it, leaves existing COM clients bound to a layout
''' that no longer matches. The Imports line lets the short Guid and DispId attribute names resolve
''' here.
''' </summary>
<Guid("ba1a0393-51a4-4f91-a114-6dee5fefbb97")> _
Public Interface cAutoSeismic

	''' <summary>
	''' DispId 9 is the number late-bound callers use for this member, while its partner SetIBC2006
	''' is 28, so the numbers neither pair Get with Set nor follow declaration order. Every number
	''' from 1 to 60 is used exactly once in this interface. A new member therefore needs an unused
	''' number, and reusing one would route late-bound calls to the wrong member. ZipCode comes back
	''' as a String.
	''' </summary>
	<DispId(9)> _
	Function GetIBC2006( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef CtType As Integer, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef R As Double, _
		ByRef Omega As Double, _
		ByRef Cd As Double, _
		ByRef I As Double, _
		ByRef IBC2006Option As Integer, _
		ByRef Latitude As Double, _
		ByRef Longitude As Double, _
		ByRef ZipCode As String, _
		ByRef Ss As Double, _
		ByRef S1 As Double, _
		ByRef Tl As Double, _
		ByRef SiteClass As Integer, _
		ByRef Fa As Double, _
		ByRef Fv As Double _
	) As Integer

	''' <summary>
	''' Takes the same twenty-two values as GetIBC2006, in the same order and types, so a caller can
	''' read the settings, change one variable and pass the whole set back. PeriodFlag precedes
	''' CtType here, whereas the NBCC methods put CtType first.
	''' </summary>
	<DispId(28)> _
	Function SetIBC2006( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal CtType As Integer, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal R As Double, _
		ByVal Omega As Double, _
		ByVal Cd As Double, _
		ByVal I As Double, _
		ByVal IBC2006Option As Integer, _
		ByVal Latitude As Double, _
		ByVal Longitude As Double, _
		ByVal ZipCode As String, _
		ByVal Ss As Double, _
		ByVal S1 As Double, _
		ByVal Tl As Double, _
		ByVal SiteClass As Integer, _
		ByVal Fa As Double, _
		ByVal Fv As Double _
	) As Integer

	''' <summary>
	''' Opens with the leading block that many methods here share: DirFlag, Eccen, PeriodFlag, Ct,
	''' UserT, UserZ, TopZ, BottomZ. The AS2007-prefixed values follow. Ct is a Double, unlike the
	''' Integer CtType of the IBC methods, so the two are not interchangeable.
	''' </summary>
	<DispId(1)> _
	Function GetAS11702007( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef Ct As Double, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef AS2007SiteClass As Integer, _
		ByRef AS2007Kp As Double, _
		ByRef AS2007Z As Double, _
		ByRef AS2007Sp As Double, _
		ByRef AS2007Mu As Double _
	) As Integer

	''' <summary>
	''' Shares the leading block of GetAS11702007 exactly and differs only in its four trailing
	''' Doubles, BOCA96Aa, BOCA96Av, BOCA96S and BOCA96R.
	''' </summary>
	<DispId(2)> _
	Function GetBOCA96( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef Ct As Double, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef BOCA96Aa As Double, _
		ByRef BOCA96Av As Double, _
		ByRef BOCA96S As Double, _
		ByRef BOCA96R As Double _
	) As Integer

	''' <summary>
	''' Has no Ct argument, so UserT follows PeriodFlag directly. A positional call copied from a
	''' Ct-bearing method must drop one argument. JGJ32002SI is an Integer, while the other JGJ32002
	''' values and EnhancementFactor are Doubles.
	''' </summary>
	<DispId(3)> _
	Function GetChinese2002( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef JGJ32002AlphaMax As Double, _
		ByRef JGJ32002SI As Integer, _
		ByRef JGJ32002DampRatio As Double, _
		ByRef JGJ32002Tg As Double, _
		ByRef JGJ32002PTDF As Double, _
		ByRef EnhancementFactor As Double _
	) As Integer
	
	''' <summary>
	''' Its parameter list, including the JGJ32002-prefixed names, is identical to that of
	''' GetChinese2002. Only the method name and DispId 4 rather than 3 tell the two apart.
	''' </summary>
	<DispId(4)> _
	Function GetChinese2010( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef JGJ32002AlphaMax As Double, _
		ByRef JGJ32002SI As Integer, _
		ByRef JGJ32002DampRatio As Double, _
		ByRef JGJ32002Tg As Double, _
		ByRef JGJ32002PTDF As Double, _
		ByRef EnhancementFactor As Double _
	) As Integer

	''' <summary>
	''' Returns every override for Name in one call: Num as a count, plus the arrays Diaph and
	''' Eccen. Because the arrays are ByRef, the implementation can replace the caller's array
	''' objects outright, so the caller need not size them beforehand. Writing goes through
	''' SetDiaphragmEccentricityOverride, one diaphragm at a time.
	''' </summary>
	<DispId(5)> _
	Function GetDiaphragmEccentricityOverride( _
		ByVal Name As String, _
		ByRef Num As Integer, _
		ByRef Diaph() As String, _
		ByRef Eccen() As Double _
	) As Integer
	
	''' <summary>
	''' Puts EURO2004GroundType before EURO2004SpectrumType. GetEurocode82004_1 reverses that pair
	''' and inserts EURO2004Country ahead of it, so positional arguments cannot be copied between
	''' the two without reordering.
	''' </summary>
	<DispId(6)> _
	Function GetEurocode82004( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef Ct As Double, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef EURO2004GroundType As Integer, _
		ByRef EURO2004SpectrumType As Integer, _
		ByRef EURO2004Ag As Double, _
		ByRef EURO2004Beta As Double, _
		ByRef EURO2004Q As Double, _
		ByRef EURO2004Lambda As Double _
	) As Integer
	
	''' <summary>
	''' Besides that reordering, adds EURO2004S, EURO2004Tb, EURO2004Tc and EURO2004Td between
	''' EURO2004Ag and EURO2004Beta. That gives nineteen arguments after Name, against fourteen for
	''' GetEurocode82004.
	''' </summary>
	<DispId(7)> _
	Function GetEurocode82004_1( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef Ct As Double, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef EURO2004Country As Integer, _
		ByRef EURO2004SpectrumType As Integer, _
		ByRef EURO2004GroundType As Integer, _
		ByRef EURO2004Ag As Double, _
		ByRef EURO2004S As Double, _
		ByRef EURO2004Tb As Double, _
		ByRef EURO2004Tc As Double, _
		ByRef EURO2004Td As Double, _
		ByRef EURO2004Beta As Double, _
		ByRef EURO2004Q As Double, _
		ByRef EURO2004Lambda As Double _
	) As Integer

	''' <summary>
	''' Uses a Double Ct, not the Integer CtType of GetIBC2006, and ends with R, Omega and Cd after
	''' Ss, S1, Fa and Fv. Apart from the final Omega and Cd and the NEHRP97 prefixes, its list
	''' matches GetNEHRP97 argument for argument.
	''' </summary>
	<DispId(8)> _
	Function GetIBC2003( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef Ct As Double, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef Sg As Integer, _
		ByRef SeismicCoeffFlag As Integer, _
		ByRef Site As Integer, _
		ByRef Ss As Double, _
		ByRef S1 As Double, _
		ByRef Fa As Double, _
		ByRef Fv As Double, _
		ByRef R As Double, _
		ByRef Omega As Double, _
		ByRef Cd As Double _
	) As Integer

	''' <summary>
	''' INZFlag and INS are Integers, while INZ, INI and INR are Doubles. INZFlag comes immediately
	''' before INZ.
	''' </summary>
	<DispId(10)> _
	Function GetIS1893_2002( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef Ct As Double, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef INZFlag As Integer, _
		ByRef INZ As Double, _
		ByRef INS As Integer, _
		ByRef INI As Double, _
		ByRef INR As Double _
	) As Integer

	''' <summary>
	''' Puts CtType before PeriodFlag, the reverse of the IBC methods. Both are Integers, so
	''' swapping them positionally passes type checking under Option Strict and silently hands each
	''' value to the other parameter. Named arguments avoid that.
	''' </summary>
	<DispId(11)> _
	Function GetNBCC2005( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef CtType As Integer, _
		ByRef PeriodFlag As Integer, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef PGA As Double, _
		ByRef S02 As Double, _
		ByRef S05 As Double, _
		ByRef S1 As Double, _
		ByRef S2 As Double, _
		ByRef SiteClass As Integer, _
		ByRef Fa As Double, _
		ByRef Fv As Double, _
		ByRef I As Double, _
		ByRef Mv As Double, _
		ByRef Rd As Double, _
		ByRef Ro As Double _
	) As Integer

	''' <summary>
	''' Matches GetNBCC2005 with one extra Double, S4, inserted after S2 and before SiteClass, so
	''' every later argument shifts one place.
	''' </summary>
	<DispId(47)> _
	Function GetNBCC2010( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef CtType As Integer, _
		ByRef PeriodFlag As Integer, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef PGA As Double, _
		ByRef S02 As Double, _
		ByRef S05 As Double, _
		ByRef S1 As Double, _
		ByRef S2 As Double, _
		ByRef S4 As Double, _
		ByRef SiteClass As Integer, _
		ByRef Fa As Double, _
		ByRef Fv As Double, _
		ByRef I As Double, _
		ByRef Mv As Double, _
		ByRef Rd As Double, _
		ByRef Ro As Double _
	) As Integer
	
	''' <summary>
	''' Extends the spectral values with S5 and S10 instead of S4. It replaces Fa and Fv with six
	''' factors, F02, F05, F1, F2, F5 and F10, whose suffixes match those of S02 through S10. That
	''' makes twenty-six values after Name.
	''' </summary>
	<DispId(48)> _
	Function GetNBCC2015( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef CtType As Integer, _
		ByRef PeriodFlag As Integer, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef PGA As Double, _
		ByRef S02 As Double, _
		ByRef S05 As Double, _
		ByRef S1 As Double, _
		ByRef S2 As Double, _
		ByRef S5 As Double, _
		ByRef S10 As Double, _
		ByRef SiteClass As Integer, _
		ByRef F02 As Double, _
		ByRef F05 As Double, _
		ByRef F1 As Double, _
		ByRef F2 As Double, _
		ByRef F5 As Double, _
		ByRef F10 As Double, _
		ByRef I As Double, _
		ByRef Mv As Double, _
		ByRef Rd As Double, _
		ByRef Ro As Double _
	) As Integer

	''' <summary>
	''' PFlag and Ds come between Eccen and PeriodFlag, and there is no Ct. Za, Zv and ZvFlag are
	''' Integers, while Zvr is a Double.
	''' </summary>
	<DispId(12)> _
	Function GetNBCC95( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PFlag As Integer, _
		ByRef Ds As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef Za As Integer, _
		ByRef Zv As Integer, _
		ByRef ZvFlag As Integer, _
		ByRef Zvr As Double, _
		ByRef I As Double, _
		ByRef F As Double, _
		ByRef R As Double _
	) As Integer

	''' <summary>
	''' Every trailing value carries the NEHRP97 prefix, and the list ends at NEHRP97R with no Omega
	''' or Cd.
	''' </summary>
	<DispId(13)> _
	Function GetNEHRP97( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef Ct As Double, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef NEHRP97Sg As Integer, _
		ByRef NEHRP97SeismicCoeffFlag As Integer, _
		ByRef NEHRP97Site As Integer, _
		ByRef NEHRP97Ss As Double, _
		ByRef NEHRP97S1 As Double, _
		ByRef NEHRP97Fa As Double, _
		ByRef NEHRP97Fv As Double, _
		ByRef NEHRP97R As Double _
	) As Integer

	''' <summary>
	''' Takes an Integer C1Type after PeriodFlag where other methods take Ct. It then takes
	''' ParamsOption, Latitude, Longitude, Island, LimitState, UsageClass, NomLife, PeakAccel, F0,
	''' Tcs, SpecType, SoilType, Topography, hRatio, Damping, q and lambda: twenty-five values after
	''' Name.
	''' </summary>
	<DispId(45)> _
	Function GetNTC2008( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef C1Type As Integer, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef ParamsOption As Integer, _
		ByRef Latitude As Double, _
		ByRef Longitude As Double, _
		ByRef Island As Integer, _
		ByRef LimitState As Integer, _
		ByRef UsageClass As Integer, _
		ByRef NomLife As Double, _
		ByRef PeakAccel As Double, _
		ByRef F0 As Double, _
		ByRef Tcs As Double, _
		ByRef SpecType As Integer, _
		ByRef SoilType As Integer, _
		ByRef Topography As Integer, _
		ByRef hRatio As Double, _
		ByRef Damping As Double, _
		ByRef q As Double, _
		ByRef lambda As Double _
	) As Integer

	''' <summary>
	''' Identical to GetNTC2008 except that C1Type is absent, so every argument after PeriodFlag
	''' moves one place earlier.
	''' </summary>
	<DispId(51)> _
	Function GetNTC2018( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef ParamsOption As Integer, _
		ByRef Latitude As Double, _
		ByRef Longitude As Double, _
		ByRef Island As Integer, _
		ByRef LimitState As Integer, _
		ByRef UsageClass As Integer, _
		ByRef NomLife As Double, _
		ByRef PeakAccel As Double, _
		ByRef F0 As Double, _
		ByRef Tcs As Double, _
		ByRef SpecType As Integer, _
		ByRef SoilType As Integer, _
		ByRef Topography As Integer, _
		ByRef hRatio As Double, _
		ByRef Damping As Double, _
		ByRef q As Double, _
		ByRef lambda As Double _
	) As Integer


	''' <summary>
	''' Has no Ct, and six NZS2004-prefixed values follow BottomZ. GetNZS11702004_1 and _2 keep this
	''' exact list and only append parameters, so moving a call to them means adding arguments at
	''' the end.
	''' </summary>
	<DispId(14)> _
	Function GetNZS11702004( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef NZS2004SiteClass As Integer, _
		ByRef NZS2004Z As Double, _
		ByRef NZS2004R As Double, _
		ByRef NZS2004Dist As Double, _
		ByRef NZS2004Sp As Double, _
		ByRef NZS2004Mu As Double _
	) As Integer

	''' <summary>
	''' UBC94ZFlag is an Integer placed immediately before the Double UBC94Z. The last parameter is
	''' spelled UBC94Rw here and UBC94RW in SetUBC94; Visual Basic names are case-insensitive, so
	''' named-argument calls match either way.
	''' </summary>
	<DispId(15)> _
	Function GetUBC94( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef Ct As Double, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef UBC94ZFlag As Integer, _
		ByRef UBC94Z As Double, _
		ByRef UBC94S As Double, _
		ByRef UBC94I As Double, _
		ByRef UBC94Rw As Double _
	) As Integer
	
	<DispId(16)> _
	Function GetUBC97( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef Ct As Double, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef UBC97SeismicCoeffFlag As Integer, _
		ByRef UBC97SoilProfileType As Integer, _
		ByRef UBC97Z As Double, _
		ByRef UBC97Ca As Double, _
		ByRef UBC97Cv As Double, _
		ByRef UBC97NearSourceFlag As Integer, _
		ByRef UBC97SourceType As Integer, _
		ByRef UBC97Dist As Double, _
		ByRef UBC97Na As Double, _
		ByRef UBC97Nv As Double, _
		ByRef UBC97I As Double, _
		ByRef UBC97R As Double _
	) As Integer
	
	''' <summary>
	''' Lacks PeriodFlag, Ct and UserT, so UserZ follows Eccen directly and GetUBC97's leading
	''' arguments cannot be reused positionally. It ends with four Doubles: UBC97IsoRi, UBC97IsoBd,
	''' UBC97IsoKDmax and UBC97IsoKDmin.
	''' </summary>
	<DispId(17)> _
	Function GetUBC97Iso( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef UBC97IsoSeismicCoeffFlag As Integer, _
		ByRef UBC97IsoSoilProfileType As Integer, _
		ByRef UBC97IsoZ As Double, _
		ByRef UBC97IsoCv As Double, _
		ByRef UBC97IsoNearSourceFlag As Integer, _
		ByRef UBC97IsoSourceType As Integer, _
		ByRef UBC97IsoDist As Double, _
		ByRef UBC97IsoNv As Double, _
		ByRef UBC97IsoRi As Double, _
		ByRef UBC97IsoBd As Double, _
		ByRef UBC97IsoKDmax As Double, _
		ByRef UBC97IsoKDmin As Double _
	) As Integer
	
	''' <summary>
	''' After DirFlag, Eccen and the UserZ, TopZ, BottomZ block come just two Doubles, C and K.
	''' </summary>
	<DispId(18)> _
	Function GetUserCoefficient( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef C As Double, _
		ByRef K As Double _
	) As Integer
	
	''' <summary>
	''' Its parameters mirror SetUserLoad (MyType, Eccen) and SetUserLoadValue (Diaph, FX, FY, MZ,
	''' X, Y). Here they return as scalars plus ByRef arrays with the count Num, so the
	''' implementation can hand back arrays it creates.
	''' </summary>
	<DispId(19)> _
	Function GetUserLoad( _
		ByVal Name As String, _
		ByRef MyType As Integer, _
		ByRef Eccen As Double, _
		ByRef Num As Integer, _
		ByRef Diaph() As String, _
		ByRef FX() As Double, _
		ByRef FY() As Double, _
		ByRef MZ() As Double, _
		ByRef X() As Double, _
		ByRef Y() As Double _
	) As Integer
	
	''' <summary>
	''' Takes the same thirteen values as GetAS11702007 in the same order, so values read there can
	''' be passed straight back.
	''' </summary>
	<DispId(20)> _
	Function SetAS11702007( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal Ct As Double, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal AS2007SiteClass As Integer, _
		ByVal AS2007Kp As Double, _
		ByVal AS2007Z As Double, _
		ByVal AS2007Sp As Double, _
		ByVal AS2007Mu As Double _
	) As Integer
	
	''' <summary>
	''' Every argument is ByVal, so literals and expressions can be passed directly. The Get form
	''' needs variables to receive its values.
	''' </summary>
	<DispId(21)> _
	Function SetBOCA96( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal Ct As Double, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal BOCA96Aa As Double, _
		ByVal BOCA96Av As Double, _
		ByVal BOCA96S As Double, _
		ByVal BOCA96R As Double _
	) As Integer
	
	''' <summary>
	''' Names its site parameter JGJ32002Si, while the getters use JGJ32002SI. The difference is
	''' only in case and has no effect on named-argument calls.
	''' </summary>
	<DispId(22)> _
	Function SetChinese2002( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal JGJ32002AlphaMax As Double, _
		ByVal JGJ32002Si As Integer, _
		ByVal JGJ32002DampRatio As Double, _
		ByVal JGJ32002Tg As Double, _
		ByVal JGJ32002PTDF As Double, _
		ByVal EnhancementFactor As Double _
	) As Integer
	
	''' <summary>
	''' The parameter list is identical to SetChinese2002's, so swapping the two method names in a
	''' call still type-checks; only the name decides which one runs.
	''' </summary>
	<DispId(23)> _
	Function SetChinese2010( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal JGJ32002AlphaMax As Double, _
		ByVal JGJ32002Si As Integer, _
		ByVal JGJ32002DampRatio As Double, _
		ByVal JGJ32002Tg As Double, _
		ByVal JGJ32002PTDF As Double, _
		ByVal EnhancementFactor As Double _
	) As Integer
	
	''' <summary>
	''' Writes a single diaphragm per call, unlike the getter, which returns all of them. Delete is
	''' Optional with default False. Visual Basic substitutes that default at each call site, so
	''' changing it here does not change callers already built against this interface.
	''' </summary>
	<DispId(24)> _
	Function SetDiaphragmEccentricityOverride( _
		ByVal Name As String, _
		ByVal Diaph As String, _
		ByVal Eccen As Double, _
		Optional ByVal Delete As Boolean = False _
	) As Integer
	
	''' <summary>
	''' Mirrors GetEurocode82004, keeping EURO2004GroundType ahead of EURO2004SpectrumType.
	''' </summary>
	<DispId(25)> _
	Function SetEurocode82004( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal Ct As Double, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal EURO2004GroundType As Integer, _
		ByVal EURO2004SpectrumType As Integer, _
		ByVal EURO2004Ag As Double, _
		ByVal EURO2004Beta As Double, _
		ByVal EURO2004Q As Double, _
		ByVal EURO2004Lambda As Double _
	) As Integer
	
	''' <summary>
	''' Mirrors GetEurocode82004_1, with EURO2004Country first and SpectrumType before GroundType.
	''' All three are Integers, so a swapped positional pair is not caught by type checking.
	''' </summary>
	<DispId(26)> _
	Function SetEurocode82004_1( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal Ct As Double, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal EURO2004Country As Integer, _
		ByVal EURO2004SpectrumType As Integer, _
		ByVal EURO2004GroundType As Integer, _
		ByVal EURO2004Ag As Double, _
		ByVal EURO2004S As Double, _
		ByVal EURO2004Tb As Double, _
		ByVal EURO2004Tc As Double, _
		ByVal EURO2004Td As Double, _
		ByVal EURO2004Beta As Double, _
		ByVal EURO2004Q As Double, _
		ByVal EURO2004Lambda As Double _
	) As Integer
	
	''' <summary>
	''' Sg, SeismicCoeffFlag and Site are Integers. They are followed by the Doubles Ss, S1, Fa, Fv,
	''' R, Omega and Cd, in the order GetIBC2003 returns them.
	''' </summary>
	<DispId(27)> _
	Function SetIBC2003( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal Ct As Double, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal Sg As Integer, _
		ByVal SeismicCoeffFlag As Integer, _
		ByVal Site As Integer, _
		ByVal Ss As Double, _
		ByVal S1 As Double, _
		ByVal Fa As Double, _
		ByVal Fv As Double, _
		ByVal R As Double, _
		ByVal Omega As Double, _
		ByVal Cd As Double _
	) As Integer

	''' <summary>
	''' Takes the same thirteen values as GetIS1893_2002, in the same order.
	''' </summary>
	<DispId(29)> _
	Function SetIS1893_2002( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal Ct As Double, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal INZFlag As Integer, _
		ByVal INZ As Double, _
		ByVal INS As Integer, _
		ByVal INI As Double, _
		ByVal INR As Double _
	) As Integer

	''' <summary>
	''' Keeps CtType ahead of PeriodFlag, as GetNBCC2005 does, and takes twenty values after Name.
	''' </summary>
	<DispId(30)> _
	Function SetNBCC2005( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal CtType As Integer, _
		ByVal PeriodFlag As Integer, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal PGA As Double, _
		ByVal S02 As Double, _
		ByVal S05 As Double, _
		ByVal S1 As Double, _
		ByVal S2 As Double, _
		ByVal SiteClass As Integer, _
		ByVal Fa As Double, _
		ByVal Fv As Double, _
		ByVal I As Double, _
		ByVal Mv As Double, _
		ByVal Rd As Double, _
		ByVal Ro As Double _
	) As Integer

	''' <summary>
	''' Takes twenty-one values after Name, the extra one being S4 between S2 and SiteClass. A call
	''' written for SetNBCC2005 is rejected here for lacking one argument, rather than shifting
	''' silently.
	''' </summary>
	<DispId(49)> _
	Function SetNBCC2010( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal CtType As Integer, _
		ByVal PeriodFlag As Integer, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal PGA As Double, _
		ByVal S02 As Double, _
		ByVal S05 As Double, _
		ByVal S1 As Double, _
		ByVal S2 As Double, _
		ByVal S4 As Double, _
		ByVal SiteClass As Integer, _
		ByVal Fa As Double, _
		ByVal Fv As Double, _
		ByVal I As Double, _
		ByVal Mv As Double, _
		ByVal Rd As Double, _
		ByVal Ro As Double _
	) As Integer

	''' <summary>
	''' Takes twenty-six values after Name. SiteClass is followed by the six factors F02 to F10
	''' before I, Mv, Rd and Ro.
	''' </summary>
	<DispId(50)> _
	Function SetNBCC2015( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal CtType As Integer, _
		ByVal PeriodFlag As Integer, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal PGA As Double, _
		ByVal S02 As Double, _
		ByVal S05 As Double, _
		ByVal S1 As Double, _
		ByVal S2 As Double, _
		ByVal S5 As Double, _
		ByVal S10 As Double, _
		ByVal SiteClass As Integer, _
		ByVal F02 As Double, _
		ByVal F05 As Double, _
		ByVal F1 As Double, _
		ByVal F2 As Double, _
		ByVal F5 As Double, _
		ByVal F10 As Double, _
		ByVal I As Double, _
		ByVal Mv As Double, _
		ByVal Rd As Double, _
		ByVal Ro As Double _
	) As Integer

	''' <summary>
	''' PFlag and Ds sit between Eccen and PeriodFlag, as in GetNBCC95, and Za and Zv are Integers
	''' here as well.
	''' </summary>
	<DispId(31)> _
	Function SetNBCC95( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PFlag As Integer, _
		ByVal Ds As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal Za As Integer, _
		ByVal Zv As Integer, _
		ByVal ZvFlag As Integer, _
		ByVal Zvr As Double, _
		ByVal I As Double, _
		ByVal F As Double, _
		ByVal R As Double _
	) As Integer

	''' <summary>
	''' Mirrors GetNEHRP97, and all eight trailing values keep the NEHRP97 prefix.
	''' </summary>
	<DispId(32)> _
	Function SetNEHRP97( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal Ct As Double, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal NEHRP97Sg As Integer, _
		ByVal NEHRP97SeismicCoeffFlag As Integer, _
		ByVal NEHRP97Site As Integer, _
		ByVal NEHRP97Ss As Double, _
		ByVal NEHRP97S1 As Double, _
		ByVal NEHRP97Fa As Double, _
		ByVal NEHRP97Fv As Double, _
		ByVal NEHRP97R As Double _
	) As Integer

	''' <summary>
	''' The only member whose sole parameter is Name. It has no Get partner in this interface.
	''' </summary>
	<DispId(33)> _
	Function SetNone(ByVal Name As String) As Integer

	''' <summary>
	''' Takes twenty-five values after Name, C1Type included. The Integers SpecType, SoilType and
	''' Topography sit between groups of Doubles, so the positional order must be kept exactly.
	''' </summary>
	<DispId(46)> _
	Function SetNTC2008( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal C1Type As Integer, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal ParamsOption As Integer, _
		ByVal Latitude As Double, _
		ByVal Longitude As Double, _
		ByVal Island As Integer, _
		ByVal LimitState As Integer, _
		ByVal UsageClass As Integer, _
		ByVal NomLife As Double, _
		ByVal PeakAccel As Double, _
		ByVal F0 As Double, _
		ByVal Tcs As Double, _
		ByVal SpecType As Integer, _
		ByVal SoilType As Integer, _
		ByVal Topography As Integer, _
		ByVal hRatio As Double, _
		ByVal Damping As Double, _
		ByVal q As Double, _
		ByVal lambda As Double _
	) As Integer

	''' <summary>
	''' Takes twenty-four values: the SetNTC2008 list without C1Type.
	''' </summary>
	<DispId(52)> _
	Function SetNTC2018( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal ParamsOption As Integer, _
		ByVal Latitude As Double, _
		ByVal Longitude As Double, _
		ByVal Island As Integer, _
		ByVal LimitState As Integer, _
		ByVal UsageClass As Integer, _
		ByVal NomLife As Double, _
		ByVal PeakAccel As Double, _
		ByVal F0 As Double, _
		ByVal Tcs As Double, _
		ByVal SpecType As Integer, _
		ByVal SoilType As Integer, _
		ByVal Topography As Integer, _
		ByVal hRatio As Double, _
		ByVal Damping As Double, _
		ByVal q As Double, _
		ByVal lambda As Double _
	) As Integer


	''' <summary>
	''' Mirrors GetNZS11702004. SetNZS11702004_1 and _2 take this same list plus trailing
	''' parameters.
	''' </summary>
	<DispId(34)> _
	Function SetNZS11702004( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal NZS2004SiteClass As Integer, _
		ByVal NZS2004Z As Double, _
		ByVal NZS2004R As Double, _
		ByVal NZS2004Dist As Double, _
		ByVal NZS2004Sp As Double, _
		ByVal NZS2004Mu As Double _
	) As Integer

	''' <summary>
	''' Mirrors GetUBC94, with thirteen values after Name.
	''' </summary>
	<DispId(35)> _
	Function SetUBC94( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal Ct As Double, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal UBC94ZFlag As Integer, _
		ByVal UBC94Z As Double, _
		ByVal UBC94S As Double, _
		ByVal UBC94I As Double, _
		ByVal UBC94RW As Double _
	) As Integer
	
	''' <summary>
	''' Takes twenty values after Name, in GetUBC97 order. The four Integers sit at positions 9, 10,
	''' 14 and 15 after Name, which makes them easy to misplace in a positional call.
	''' </summary>
	<DispId(36)> _
	Function SetUBC97( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal Ct As Double, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal UBC97SeismicCoeffFlag As Integer, _
		ByVal UBC97SoilProfileType As Integer, _
		ByVal UBC97Z As Double, _
		ByVal UBC97Ca As Double, _
		ByVal UBC97Cv As Double, _
		ByVal UBC97NearSourceFlag As Integer, _
		ByVal UBC97SourceType As Integer, _
		ByVal UBC97Dist As Double, _
		ByVal UBC97Na As Double, _
		ByVal UBC97Nv As Double, _
		ByVal UBC97I As Double, _
		ByVal UBC97R As Double _
	) As Integer
	
	''' <summary>
	''' Takes seventeen values after Name. Like its getter, it has no PeriodFlag, Ct or UserT.
	''' </summary>
	<DispId(37)> _
	Function SetUBC97Iso( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal UBC97IsoSeismicCoeffFlag As Integer, _
		ByVal UBC97IsoSoilProfileType As Integer, _
		ByVal UBC97IsoZ As Double, _
		ByVal UBC97IsoCv As Double, _
		ByVal UBC97IsoNearSourceFlag As Integer, _
		ByVal UBC97IsoSourceType As Integer, _
		ByVal UBC97IsoDist As Double, _
		ByVal UBC97IsoNv As Double, _
		ByVal UBC97IsoRi As Double, _
		ByVal UBC97IsoBd As Double, _
		ByVal UBC97IsoKDmax As Double, _
		ByVal UBC97IsoKDmin As Double _
	) As Integer

	''' <summary>
	''' Takes seven values after Name, mirroring GetUserCoefficient.
	''' </summary>
	<DispId(38)> _
	Function SetUserCoefficient( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal C As Double, _
		ByVal K As Double _
	) As Integer

	''' <summary>
	''' Sets only MyType and Eccen; the FX, FY and MZ values for each diaphragm go through
	''' SetUserLoadValue. Eccen is Optional with default 0.05, applied at the call site when
	''' omitted.
	''' </summary>
	<DispId(39)> _
	Function SetUserLoad( _
		ByVal Name As String, _
		ByVal MyType As Integer, _
		Optional ByVal Eccen As Double = 0.05 _
	) As Integer

	''' <summary>
	''' Takes one diaphragm, named by Diaph, per call. X and Y default to 0, so a call giving only
	''' FX, FY and MZ passes X = 0 and Y = 0. GetUserLoad has array parameters with these same
	''' names.
	''' </summary>
	<DispId(40)> _
	Function SetUserLoadValue( _
		ByVal Name As String, _
		ByVal Diaph As String, _
		ByVal FX As Double, _
		ByVal FY As Double, _
		ByVal MZ As Double, _
		Optional ByVal X As Double = 0, _
		Optional ByVal Y As Double = 0 _
	) As Integer

	''' <summary>
	''' Same list as GetIBC2006, with IBC2009Option in place of IBC2006Option. Its DispId is 41, not
	''' a number next to 9.
	''' </summary>
	<DispId(41)> _
	Function GetIBC2009( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef CtType As Integer, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef R As Double, _
		ByRef Omega As Double, _
		ByRef Cd As Double, _
		ByRef I As Double, _
		ByRef IBC2009Option As Integer, _
		ByRef Latitude As Double, _
		ByRef Longitude As Double, _
		ByRef ZipCode As String, _
		ByRef Ss As Double, _
		ByRef S1 As Double, _
		ByRef Tl As Double, _
		ByRef SiteClass As Integer, _
		ByRef Fa As Double, _
		ByRef Fv As Double _
	) As Integer

	''' <summary>
	''' GetIBC2006, GetIBC2009 and GetIBC2012 differ only in the name of the option parameter, so
	''' positional calls are interchangeable among them.
	''' </summary>
	<DispId(42)> _
	Function GetIBC2012( _
		ByVal Name As String, _
		ByRef DirFlag As Integer, _
		ByRef Eccen As Double, _
		ByRef PeriodFlag As Integer, _
		ByRef CtType As Integer, _
		ByRef UserT As Double, _
		ByRef UserZ As Boolean, _
		ByRef TopZ As Double, _
		ByRef BottomZ As Double, _
		ByRef R As Double, _
		ByRef Omega As Double, _
		ByRef Cd As Double, _
		ByRef I As Double, _
		ByRef IBC2012Option As Integer, _
		ByRef Latitude As Double, _
		ByRef Longitude As Double, _
		ByRef ZipCode As String, _
		ByRef Ss As Double, _
		ByRef S1 As Double, _
		ByRef Tl As Double, _
		ByRef SiteClass As Integer, _
		ByRef Fa As Double, _
		ByRef Fv As Double _
	) As Integer

	''' <summary>
	''' Mirrors GetIBC2009. The IBC Set methods use DispIds 28, 43 and 44, so a Set number cannot be
	''' found by counting from the Get numbers.
	''' </summary>
	<DispId(43)> _
	Function SetIBC2009( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal CtType As Integer, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal R As Double, _
		ByVal Omega As Double, _
		ByVal Cd As Double, _
		ByVal I As Double, _
		ByVal IBC2009Option As Integer, _
		ByVal Latitude As Double, _
		ByVal Longitude As Double, _
		ByVal ZipCode As String, _
		ByVal Ss As Double, _
		ByVal S1 As Double, _
		ByVal Tl As Double, _
		ByVal SiteClass As Integer, _
		ByVal Fa As Double, _
		ByVal Fv As Double _
	) As Integer

	''' <summary>
	''' Mirrors GetIBC2012, with the same twenty-two values after Name.
	''' </summary>
	<DispId(44)> _
	Function SetIBC2012( _
		ByVal Name As String, _
		ByVal DirFlag As Integer, _
		ByVal Eccen As Double, _
		ByVal PeriodFlag As Integer, _
		ByVal CtType As Integer, _
		ByVal UserT As Double, _
		ByVal UserZ As Boolean, _
		ByVal TopZ As Double, _
		ByVal BottomZ As Double, _
		ByVal R As Double, _
		ByVal Omega As Double, _
		ByVal Cd As Double, _
		ByVal I As Double, _
		ByVal IBC2012Option As Integer, _
		ByVal Latitude As Double, _
		ByVal Longitude As Double, _
		ByVal ZipCode As String, _
		ByVal Ss As Double, _
		ByVal S1 As Double, _
		ByVal Tl As Double, _
		ByVal SiteClass As Integer, _
		ByVal Fa As Double, _
		ByVal Fv As Double _
	) As Integer

    ' Members of the newer edition that the bridge API (003) implements; DispIds follow on.
    <System.Runtime.InteropServices.DispId(53)> Function GetNZS11702004_1(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef NZS2004SiteClass As Integer, ByRef NZS2004Z As Double, ByRef NZS2004R As Double, ByRef NZS2004Dist As Double, ByRef NZS2004Sp As Double, ByRef NZS2004Mu As Double, ByRef NZS2004ConsiderTSite As Boolean, ByRef NZS2004TSite As Double) As Integer
    ''' <summary>
    ''' Equals GetNZS11702004_1 plus a trailing Boolean, NZS2004ConsiderSingleStory.
    ''' GetNZS11702004_1 in turn appends the Boolean NZS2004ConsiderTSite and the Double
    ''' NZS2004TSite after NZS2004Mu, so each form is a prefix of the next.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(54)> Function GetNZS11702004_2(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef NZS2004SiteClass As Integer, ByRef NZS2004Z As Double, ByRef NZS2004R As Double, ByRef NZS2004Dist As Double, ByRef NZS2004Sp As Double, ByRef NZS2004Mu As Double, ByRef NZS2004ConsiderTSite As Boolean, ByRef NZS2004TSite As Double, ByRef NZS2004ConsiderSingleStory As Boolean) As Integer
    ''' <summary>
    ''' Replaces the Integer DirFlag with a ByRef Boolean array, nDir, and drops the option,
    ''' latitude, longitude and zip code arguments. Otherwise it follows GetIBC2012 from Eccen
    ''' through Fv.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(55)> Function GetASCE716(ByVal Name As String, ByRef nDir() As Boolean, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef CtType As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef R As Double, ByRef Omega As Double, ByRef Cd As Double, ByRef I As Double, ByRef Ss As Double, ByRef S1 As Double, ByRef Tl As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double) As Integer
    ''' <summary>
    ''' Appends NZS2004ConsiderTSite and then NZS2004TSite to the SetNZS11702004 list, with the
    ''' Boolean before the Double.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(56)> Function SetNZS11702004_1(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal NZS2004SiteClass As Integer, ByVal NZS2004Z As Double, ByVal NZS2004R As Double, ByVal NZS2004Dist As Double, ByVal NZS2004Sp As Double, ByVal NZS2004Mu As Double, ByVal NZS2004ConsiderTSite As Boolean, ByVal NZS2004TSite As Double) As Integer
    ''' <summary>
    ''' Takes the SetNZS11702004_1 list plus NZS2004ConsiderSingleStory at the end.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(57)> Function SetNZS11702004_2(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal NZS2004SiteClass As Integer, ByVal NZS2004Z As Double, ByVal NZS2004R As Double, ByVal NZS2004Dist As Double, ByVal NZS2004Sp As Double, ByVal NZS2004Mu As Double, ByVal NZS2004ConsiderTSite As Boolean, ByVal NZS2004TSite As Double, ByVal NZS2004ConsiderSingleStory As Boolean) As Integer
    ''' <summary>
    ''' Unlike the other Set methods, SetASCE716_1 aside, it takes one argument ByRef: nDir, a
    ''' Boolean array. The caller therefore passes an array rather than a single flag, and the
    ''' callee may assign to the caller's array variable.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(58)> Function SetASCE716(ByVal Name As String, ByRef nDir() As Boolean, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal CtType As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal R As Double, ByVal Omega As Double, ByVal Cd As Double, ByVal I As Double, ByVal Ss As Double, ByVal S1 As Double, ByVal Tl As Double, ByVal SiteClass As Integer, ByVal Fa As Double, ByVal Fv As Double) As Integer
    ''' <summary>
    ''' Its parameter list, names and types included, is identical to GetASCE716's. Only the method
    ''' name and DispId 59 rather than 55 differ.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(59)> Function GetASCE716_1(ByVal Name As String, ByRef nDir() As Boolean, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef CtType As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef R As Double, ByRef Omega As Double, ByRef Cd As Double, ByRef I As Double, ByRef Ss As Double, ByRef S1 As Double, ByRef Tl As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double) As Integer
    ''' <summary>
    ''' Its parameters are likewise identical to SetASCE716's, including the ByRef nDir array.
    ''' DispId 60 is the highest number in the interface.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(60)> Function SetASCE716_1(ByVal Name As String, ByRef nDir() As Boolean, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal CtType As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal R As Double, ByVal Omega As Double, ByVal Cd As Double, ByVal I As Double, ByVal Ss As Double, ByVal S1 As Double, ByVal Tl As Double, ByVal SiteClass As Integer, ByVal Fa As Double, ByVal Fv As Double) As Integer
End Interface
