''' <summary>
''' Implements cAutoWind by passing every call to ObjInner with the same arguments in the same
''' order, and returning ObjInner's integer result unchanged. The members are Private, so callers
''' reach them only through a cAutoWind reference. Only GetASCE716, SetASCE716 and the four
''' NTC2008_1 and NTC2018_1 members do more than forward: they consult CheckVersionMethod first and
''' may answer -99 without calling ObjInner.
''' </summary>
Friend Class wAutoWind
	Inherits cWrapper(Of cAutoWind)
	Implements cAutoWind

	''' <summary>
	''' Every Get member takes the load pattern Name by value and passes its ByRef arguments
	''' straight on; the wrapper itself never reads, sets or checks them. All arguments are
	''' positional, so adding or reordering a parameter here without the same change on ObjInner
	''' moves values into the wrong slots without any error.
	''' </summary>
	Private Function cAutoWind_GetASCE702(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef ASCECase As Integer, ByRef ASCEe1 As Double, ByRef ASCEe2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef Kd As Double, ByRef SolidGrossRatio As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetASCE702
		' The nineteen arguments go out in the declared order, Name first and UserExposure last.
		' Outputs reach the caller because each parameter is ByRef here and is passed on as a
		' plain variable. Wrapping any argument in parentheses or a conversion would pass a
		' temporary instead, and ObjInner's value would never reach the caller.
		Return ObjInner.GetASCE702(Name, ExposureFrom, DirAngle, Cpw, Cpl, ASCECase, ASCEe1, ASCEe2, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, Kzt, GustFactor, Kd, SolidGrossRatio, UserExposure)
	End Function

	''' <summary>
	''' GetASCE705 has exactly the same nineteen parameters, types and order as GetASCE702 and
	''' GetASCE710, so only the member name picks the code edition. Pointing this body at a
	''' different ObjInner member would still be accepted, because all three take the same
	''' arguments.
	''' </summary>
	Private Function cAutoWind_GetASCE705(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef ASCECase As Integer, ByRef ASCEe1 As Double, ByRef ASCEe2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef Kd As Double, ByRef SolidGrossRatio As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetASCE705
		' ASCECase, ASCEe1 and ASCEe2 sit at positions six to eight, right after Cpl, as in the
		' other two nineteen-argument ASCE forms.
		Return ObjInner.GetASCE705(Name, ExposureFrom, DirAngle, Cpw, Cpl, ASCECase, ASCEe1, ASCEe2, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, Kzt, GustFactor, Kd, SolidGrossRatio, UserExposure)
	End Function

	''' <summary>
	''' The 2010 form shares its layout with 702 and 705 but not with 716, which has no
	''' ImportanceFactor. When adding another ASCE member, check which of the two layouts it follows
	''' before copying a body.
	''' </summary>
	Private Function cAutoWind_GetASCE710(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef ASCECase As Integer, ByRef ASCEe1 As Double, ByRef ASCEe2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef Kd As Double, ByRef SolidGrossRatio As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetASCE710
		' Unlike GetASCE716, this member is forwarded with no CheckVersionMethod call, so it
		' reaches ObjInner whatever CheckVersionMethod would have answered.
		Return ObjInner.GetASCE710(Name, ExposureFrom, DirAngle, Cpw, Cpl, ASCECase, ASCEe1, ASCEe2, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, Kzt, GustFactor, Kd, SolidGrossRatio, UserExposure)
	End Function

	''' <summary>
	''' ASCE716 has no ImportanceFactor between ExposureType and Kzt, unlike ASCE702, 705 and 710.
	''' Copying a 710 argument list into this method would shift every later value by one slot.
	''' </summary>
	Private Function cAutoWind_GetASCE716(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef ASCECase As Integer, ByRef ASCEe1 As Double, ByRef ASCEe2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef Kd As Double, ByRef SolidGrossRatio As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetASCE716
		' When CheckVersionMethod returns True, ObjInner is never called and every ByRef output
		' keeps the value the caller passed in, so callers must check for -99 before using them.
		' GetASCE716 and SetASCE716 pass identical arguments to CheckVersionMethod; keep them
		' identical, or reads and writes could be refused under different conditions.
		If Not CheckVersionMethod(1.016, 1.016, 1.016, 0, 0) Then
			' Eighteen arguments are forwarded, with ExposureType followed directly by Kzt. For
			' example, a caller's Kzt variable holding 1.0 holds whatever ObjInner writes into it
			' once this line runs, while on the -99 path below it stays 1.0.
			Return ObjInner.GetASCE716(Name, ExposureFrom, DirAngle, Cpw, Cpl, ASCECase, ASCEe1, ASCEe2, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, Kzt, GustFactor, Kd, SolidGrossRatio, UserExposure)
		End If
		' This -99 comes from the wrapper, not from ObjInner, so it marks a call refused here
		' rather than one attempted and failed.
		Return -99
	End Function

	''' <summary>
	''' ASCE788 has none of ASCECase, ASCEe1, ASCEe2, Kzt, Kd or SolidGrossRatio. ASCE795 adds only
	''' Kzt, placed before GustFactor.
	''' </summary>
	Private Function cAutoWind_GetASCE788(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetASCE788
		' Thirteen arguments. After the eight-slot head of Name, ExposureFrom, DirAngle, Cpw, Cpl,
		' UserZ, TopZ and BottomZ come WindSpeed, ExposureType, ImportanceFactor, GustFactor and
		' UserExposure. No CheckVersionMethod call guards this member.
		Return ObjInner.GetASCE788(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, GustFactor, UserExposure)
	End Function

	''' <summary>
	''' GetASCE795 is the thirteen-argument ASCE788 layout with Kzt inserted as the twelfth
	''' argument, giving fourteen in all.
	''' </summary>
	Private Function cAutoWind_GetASCE795(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetASCE795
		' ImportanceFactor, Kzt and GustFactor keep the same relative order as in the
		' nineteen-argument ASCE forms, so values move between those members by name without any
		' reordering.
		Return ObjInner.GetASCE795(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, Kzt, GustFactor, UserExposure)
	End Function

	''' <summary>
	''' The 2002 and 2011 forms share every position except the fifteenth: a Boolean CycloneRegion
	''' in 2002 and an Integer ASCECase in 2011.
	''' </summary>
	Private Function cAutoWind_GetASNZS117022002(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef Ka As Double, ByRef Kc As Double, ByRef Kl As Double, ByRef Kp As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Cat As Integer, ByRef CycloneRegion As Boolean, ByRef Md As Double, ByRef Ms As Double, ByRef Mt As Double, ByRef Cdyn As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetASNZS117022002
		' Twenty arguments. Ka, Kc, Kl and Kp occupy positions six to nine, between Cpl and UserZ,
		' which pushes every later value four places further along than in the ASCE788 head.
		Return ObjInner.GetASNZS117022002(Name, ExposureFrom, DirAngle, Cpw, Cpl, Ka, Kc, Kl, Kp, UserZ, TopZ, BottomZ, WindSpeed, Cat, CycloneRegion, Md, Ms, Mt, Cdyn, UserExposure)
	End Function

	''' <summary>
	''' When a caller switches between the 2002 and 2011 forms, the variable in the fifteenth slot
	''' must change type, from Boolean to Integer, as well as meaning.
	''' </summary>
	Private Function cAutoWind_GetASNZS117022011(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef Ka As Double, ByRef Kc As Double, ByRef Kl As Double, ByRef Kp As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Cat As Integer, ByRef ASCECase As Integer, ByRef Md As Double, ByRef Ms As Double, ByRef Mt As Double, ByRef Cdyn As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetASNZS117022011
		' Cat, at position fourteen, comes right before ASCECase. Md, Ms, Mt and Cdyn follow it in
		' the same order as in the 2002 form.
		Return ObjInner.GetASNZS117022011(Name, ExposureFrom, DirAngle, Cpw, Cpl, Ka, Kc, Kl, Kp, UserZ, TopZ, BottomZ, WindSpeed, Cat, ASCECase, Md, Ms, Mt, Cdyn, UserExposure)
	End Function

	''' <summary>
	''' Here UserGust comes before GustFactor. SetBOCA96 puts GustFactor first and makes UserGust
	''' optional, so values copied between the two must be swapped.
	''' </summary>
	Private Function cAutoWind_GetBOCA96(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef UserGust As Boolean, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetBOCA96
		' UserGust is passed before GustFactor, the order this Get declares. The two differ in
		' type, Boolean and Double, so the order on ObjInner's GetBOCA96 must match exactly.
		Return ObjInner.GetBOCA96(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, UserGust, GustFactor, UserExposure)
	End Function

	''' <summary>
	''' Twelve arguments. BS639995 has no WindSpeed slot: Ve, Ca and Cr take the places after
	''' BottomZ that other codes give to speed and exposure settings.
	''' </summary>
	Private Function cAutoWind_GetBS639995(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Ve As Double, ByRef Ca As Double, ByRef Cr As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetBS639995
		' UserExposure is last here, as in most Get members. The API4F2008, GetExposure and
		' GetUserLoad members have no UserExposure at all.
		Return ObjInner.GetBS639995(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Ve, Ca, Cr, UserExposure)
	End Function

	''' <summary>
	''' Chinese2002_1 and Chinese2010 add UniformTaper and BHoverB0 after Us. Apart from that, the
	''' three share one layout.
	''' </summary>
	Private Function cAutoWind_GetChinese2002(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef BuildingWidth As Double, ByRef Us As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WZero As Double, ByRef Rt As Integer, ByRef PhiZOpt As Integer, ByRef T1Opt As Integer, ByRef UserT As Double, ByRef DampRatio As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetChinese2002
		' Fifteen arguments. BuildingWidth and Us take the Cpw and Cpl positions four and five, so
		' a caller adapted from a Cpw/Cpl code would silently hand its pressure coefficients to
		' BuildingWidth and Us.
		Return ObjInner.GetChinese2002(Name, ExposureFrom, DirAngle, BuildingWidth, Us, UserZ, TopZ, BottomZ, WZero, Rt, PhiZOpt, T1Opt, UserT, DampRatio, UserExposure)
	End Function

	''' <summary>
	''' Seventeen arguments. UniformTaper (Boolean) and BHoverB0 (Double) sit at positions six and
	''' seven, so UserZ moves from sixth to eighth compared with GetChinese2002.
	''' </summary>
	Private Function cAutoWind_GetChinese2002_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef BuildingWidth As Double, ByRef Us As Double, ByRef UniformTaper As Boolean, ByRef BHoverB0 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WZero As Double, ByRef Rt As Integer, ByRef PhiZOpt As Integer, ByRef T1Opt As Integer, ByRef UserT As Double, ByRef DampRatio As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetChinese2002_1
		' The tail WZero, Rt, PhiZOpt, T1Opt, UserT, DampRatio, UserExposure is forwarded in the
		' same order as in GetChinese2002. Rt, PhiZOpt and T1Opt are Integers while their
		' neighbours are Doubles.
		Return ObjInner.GetChinese2002_1(Name, ExposureFrom, DirAngle, BuildingWidth, Us, UniformTaper, BHoverB0, UserZ, TopZ, BottomZ, WZero, Rt, PhiZOpt, T1Opt, UserT, DampRatio, UserExposure)
	End Function

	''' <summary>
	''' GetChinese2010 has the same seventeen parameters as GetChinese2002_1, so the two differ only
	''' in the ObjInner member they reach.
	''' </summary>
	Private Function cAutoWind_GetChinese2010(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef BuildingWidth As Double, ByRef Us As Double, ByRef UniformTaper As Boolean, ByRef BHoverB0 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WZero As Double, ByRef Rt As Integer, ByRef PhiZOpt As Integer, ByRef T1Opt As Integer, ByRef UserT As Double, ByRef DampRatio As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetChinese2010
		' Like its 2002_1 counterpart, this call has no CheckVersionMethod guard.
		Return ObjInner.GetChinese2010(Name, ExposureFrom, DirAngle, BuildingWidth, Us, UniformTaper, BHoverB0, UserZ, TopZ, BottomZ, WZero, Rt, PhiZOpt, T1Opt, UserT, DampRatio, UserExposure)
	End Function

	''' <summary>
	''' Fourteen arguments. Terrain, an Integer, and Orography, a Double, sit between WindSpeed and
	''' K1.
	''' </summary>
	Private Function cAutoWind_GetEurocode12005(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Terrain As Integer, ByRef Orography As Double, ByRef K1 As Double, ByRef CsCd As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetEurocode12005
		' CsCd is the last code value before UserExposure here, and GetEurocode12005_1 inserts Rho
		' in exactly that gap.
		Return ObjInner.GetEurocode12005(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, Terrain, Orography, K1, CsCd, UserExposure)
	End Function

	''' <summary>
	''' Fifteen arguments: the Eurocode12005 list plus Rho as the fourteenth. A caller moving to
	''' this form adds one variable just before UserExposure and changes nothing else.
	''' </summary>
	Private Function cAutoWind_GetEurocode12005_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Terrain As Integer, ByRef Orography As Double, ByRef K1 As Double, ByRef CsCd As Double, ByRef Rho As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetEurocode12005_1
		' No CheckVersionMethod call precedes this _1 form, unlike the NTC _1 members.
		Return ObjInner.GetEurocode12005_1(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, Terrain, Orography, K1, CsCd, Rho, UserExposure)
	End Function

	''' <summary>
	''' Num and the five arrays are filled in by ObjInner. This method never allocates, resizes or
	''' reads them, and does not compare Num with their lengths.
	''' </summary>
	Private Function cAutoWind_GetExposure(ByVal Name As String, ByRef Num As Integer, ByRef Diaph() As String, ByRef X() As Double, ByRef Y() As Double, ByRef MyWidth() As Double, ByRef Height() As Double) As Integer Implements cAutoWind.GetExposure
		' Seven arguments. Diaph is a String array and the other four are Double arrays, in the
		' order X, Y, MyWidth, Height. Because the arrays are ByRef, ObjInner can hand back new
		' array objects, not only fill the ones passed in.
		Return ObjInner.GetExposure(Name, Num, Diaph, X, Y, MyWidth, Height)
	End Function

	''' <summary>
	''' Same as GetExposure, with MyDepth inserted before Height.
	''' </summary>
	Private Function cAutoWind_GetExposure_1(ByVal Name As String, ByRef Num As Integer, ByRef Diaph() As String, ByRef X() As Double, ByRef Y() As Double, ByRef MyWidth() As Double, ByRef MyDepth() As Double, ByRef Height() As Double) As Integer Implements cAutoWind.GetExposure_1
		' Eight arguments. A caller switching from GetExposure adds a fifth array, MyDepth, before
		' Height, giving six arrays in all with Height still last.
		Return ObjInner.GetExposure_1(Name, Num, Diaph, X, Y, MyWidth, MyDepth, Height)
	End Function

	''' <summary>
	''' Fourteen arguments. The parameter [Class] is bracketed because Class is a VB keyword. The
	''' brackets only escape the name and do not alter how the value is passed.
	''' </summary>
	Private Function cAutoWind_GetIS8751987(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Terrain As Integer, ByRef [Class] As Integer, ByRef K1 As Double, ByRef K3 As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetIS8751987
		' Terrain and [Class] are adjacent Integers, so swapping them would still compile and
		' would pass each value into the other's slot.
		Return ObjInner.GetIS8751987(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, Terrain, [Class], K1, K3, UserExposure)
	End Function

	''' <summary>
	''' ImportanceFactor is an Integer here, unlike the Double used by the ASCE, UBC, BOCA and NBCC
	''' members, so a fractional value cannot be passed through this pair.
	''' </summary>
	Private Function cAutoWind_GetIS8752015(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef TerrainCategory As Integer, ByRef ImportanceFactor As Integer, ByRef k1 As Double, ByRef k3 As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetIS8752015
		' TerrainCategory and ImportanceFactor, both Integers, are tenth and eleventh, and k1 and
		' k3 are twelfth and thirteenth. The two IS875 forms therefore line up slot for slot.
		Return ObjInner.GetIS8752015(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, TerrainCategory, ImportanceFactor, k1, k3, UserExposure)
	End Function

	''' <summary>
	''' Ten arguments, the shortest of the members that carry Cpw and Cpl: the eight-slot head, then
	''' WindSpeed and UserExposure.
	''' </summary>
	Private Function cAutoWind_GetMexican(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetMexican
		' WindSpeed is the only code-specific value forwarded. Every other value belongs to the
		' head that most codes share.
		Return ObjInner.GetMexican(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, UserExposure)
	End Function

	''' <summary>
	''' Twelve arguments. The NBCC members take Q as the ninth argument, the position other codes
	''' give to WindSpeed.
	''' </summary>
	Private Function cAutoWind_GetNBCC2005(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetNBCC2005
		' GustFactor precedes ImportanceFactor here, the opposite of the ASCE members, so values
		' copied across codes by position would be swapped.
		Return ObjInner.GetNBCC2005(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Q, GustFactor, ImportanceFactor, UserExposure)
	End Function

	''' <summary>
	''' GetNBCC2010 and GetNBCC2005 have identical twelve-parameter signatures, so the member name
	''' on ObjInner is the only thing that tells the two apart.
	''' </summary>
	Private Function cAutoWind_GetNBCC2010(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetNBCC2010
		' Forwarded with no version check. Among the _1 forms, only the NTC ones call
		' CheckVersionMethod, and NBCC's do not.
		Return ObjInner.GetNBCC2010(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Q, GustFactor, ImportanceFactor, UserExposure)
	End Function

	''' <summary>
	''' Fifteen arguments: the NBCC2010 list with TerrainType, CeWindward and CeLeeward added after
	''' ImportanceFactor and before UserExposure.
	''' </summary>
	Private Function cAutoWind_GetNBCC2010_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef ImportanceFactor As Double, ByRef TerrainType As Integer, ByRef CeWindward As Double, ByRef CeLeeward As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetNBCC2010_1
		' CeWindward comes before CeLeeward, the same windward-then-leeward order as Cpw before
		' Cpl at the front of the list.
		Return ObjInner.GetNBCC2010_1(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Q, GustFactor, ImportanceFactor, TerrainType, CeWindward, CeLeeward, UserExposure)
	End Function

	''' <summary>
	''' NBCC2015 inserts NBCCCase, e1 and e2 after Cpl and TopographicFactor after GustFactor.
	''' Otherwise it follows the NBCC2010_1 layout.
	''' </summary>
	Private Function cAutoWind_GetNBCC2015(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef NBCCCase As Integer, ByRef e1 As Double, ByRef e2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef TopographicFactor As Double, ByRef ImportanceFactor As Double, ByRef TerrainType As Integer, ByRef CeWindward As Double, ByRef CeLeeward As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetNBCC2015
		' Nineteen arguments. TopographicFactor comes between GustFactor and ImportanceFactor, so
		' ImportanceFactor moves from eleventh place in NBCC2010_1 to fifteenth here.
		Return ObjInner.GetNBCC2015(Name, ExposureFrom, DirAngle, Cpw, Cpl, NBCCCase, e1, e2, UserZ, TopZ, BottomZ, Q, GustFactor, TopographicFactor, ImportanceFactor, TerrainType, CeWindward, CeLeeward, UserExposure)
	End Function

	''' <summary>
	''' Eleven arguments, the NBCC2005 layout without ImportanceFactor, so Q and GustFactor are the
	''' only code values.
	''' </summary>
	Private Function cAutoWind_GetNBCC95(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetNBCC95
		' Forwarded to GetNBCC95 without a version check.
		Return ObjInner.GetNBCC95(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Q, GustFactor, UserExposure)
	End Function

	''' <summary>
	''' Fourteen arguments. Vb is ninth and ExposureCategory, an Integer, tenth, followed by ct, cd
	''' and cp as Doubles.
	''' </summary>
	Private Function cAutoWind_GetNTC2008(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Vb As Double, ByRef ExposureCategory As Integer, ByRef ct As Double, ByRef cd As Double, ByRef cp As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetNTC2008
		' GetNTC2008 is not guarded while GetNTC2008_1 is. A caller that gets -99 from the _1 form
		' can still reach this plain form, which takes Vb and cp instead of vr.
		Return ObjInner.GetNTC2008(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Vb, ExposureCategory, ct, cd, cp, UserExposure)
	End Function

	''' <summary>
	''' The _1 forms take vr where the plain forms take Vb, and have no cp, so they are one argument
	''' shorter than NTC2008 and NTC2018.
	''' </summary>
	Private Function cAutoWind_GetNTC2008_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef vr As Double, ByRef ExposureCategory As Integer, ByRef ct As Double, ByRef cd As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetNTC2008_1
		' All four NTC _1 members pass identical arguments to CheckVersionMethod. On refusal the
		' ByRef outputs are left as the caller passed them.
		If Not CheckVersionMethod(1.031, 1.031, 1.031, 0, 0) Then
			' Thirteen arguments go to GetNTC2008_1 on ObjInner, with vr ninth where the plain
			' form passes Vb.
			Return ObjInner.GetNTC2008_1(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, vr, ExposureCategory, ct, cd, UserExposure)
		End If
		' Reached only when CheckVersionMethod returned True. The If above returns on every other
		' path, so nothing falls through from the ObjInner call.
		Return -99
	End Function

	''' <summary>
	''' GetNTC2018 shares all fourteen parameters with GetNTC2008. As with the NBCC and UBC pairs,
	''' only the member name separates them.
	''' </summary>
	Private Function cAutoWind_GetNTC2018(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Vb As Double, ByRef ExposureCategory As Integer, ByRef ct As Double, ByRef cd As Double, ByRef cp As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetNTC2018
		' Like GetNTC2008, this plain form has no CheckVersionMethod guard, even though its _1
		' counterpart has one.
		Return ObjInner.GetNTC2018(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Vb, ExposureCategory, ct, cd, cp, UserExposure)
	End Function

	''' <summary>
	''' Thirteen parameters, matching GetNTC2008_1 slot for slot.
	''' </summary>
	Private Function cAutoWind_GetNTC2018_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef vr As Double, ByRef ExposureCategory As Integer, ByRef ct As Double, ByRef cd As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetNTC2018_1
		' These arguments match the checks in GetNTC2008_1 and the two Set _1 members. Changing
		' one of the four without the others would let a pattern be read under conditions where it
		' cannot be written, or the reverse.
		If Not CheckVersionMethod(1.031, 1.031, 1.031, 0, 0) Then
			' Forwards vr, ExposureCategory, ct and cd, with no cp, and then UserExposure.
			Return ObjInner.GetNTC2018_1(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, vr, ExposureCategory, ct, cd, UserExposure)
		End If
		' This is the same -99 that the other guarded members return, so one check on the caller's
		' side covers all six guarded members: GetASCE716, SetASCE716 and the four NTC _1 members.
		Return -99
	End Function

	''' <summary>
	''' LoadingType comes before ExposureFrom here, unlike every other code, and a single Cp takes
	''' the place of the Cpw and Cpl pair. ModalCase is the only String output among the code
	''' settings.
	''' </summary>
	Private Function cAutoWind_GetSP20133302016(ByVal Name As String, ByRef LoadingType As Integer, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cp As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef StructureType As Integer, ByRef LogDecrement As Integer, ByRef BuildingWidth As Double, ByRef BuildingDepth As Double, ByRef Zeq As Double, ByRef WindDistrict As Integer, ByRef WindPressure As Double, ByRef TerrainType As Integer, ByRef LimitFreq As Double, ByRef ModalCase As String, ByRef FirstValMode As Integer, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetSP20133302016
		' Twenty arguments, the most of any member here along with the ASNZS pair. ModalCase is a
		' ByRef String, so ObjInner can replace the caller's string outright. StructureType,
		' LogDecrement, WindDistrict and TerrainType are Integers interleaved with Doubles.
		Return ObjInner.GetSP20133302016(Name, LoadingType, ExposureFrom, DirAngle, Cp, UserZ, TopZ, BottomZ, StructureType, LogDecrement, BuildingWidth, BuildingDepth, Zeq, WindDistrict, WindPressure, TerrainType, LimitFreq, ModalCase, FirstValMode, UserExposure)
	End Function

	''' <summary>
	''' Twelve arguments: the Mexican list plus ExposureType and ImportanceFactor after WindSpeed.
	''' </summary>
	Private Function cAutoWind_GetUBC94(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetUBC94
		' Forwarded to GetUBC94 with no version check.
		Return ObjInner.GetUBC94(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, UserExposure)
	End Function

	''' <summary>
	''' GetUBC97 repeats GetUBC94's twelve parameters exactly, and only the ObjInner member called
	''' differs.
	''' </summary>
	Private Function cAutoWind_GetUBC97(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetUBC97
		' WindSpeed, ExposureType and ImportanceFactor sit at positions nine to eleven, the same
		' positions they hold in GetASCE788.
		Return ObjInner.GetUBC97(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, UserExposure)
	End Function

	''' <summary>
	''' The arrays come back exactly as ObjInner fills them; Num is not checked against their
	''' lengths here.
	''' </summary>
	Private Function cAutoWind_GetUserLoad(ByVal Name As String, ByRef Num As Integer, ByRef Diaph() As String, ByRef FX() As Double, ByRef FY() As Double, ByRef MZ() As Double, ByRef X() As Double, ByRef Y() As Double) As Integer Implements cAutoWind.GetUserLoad
		' Eight arguments: Num, a String array of diaphragms, then five Double arrays in the order
		' FX, FY, MZ, X, Y. The force and moment arrays come before the point coordinates, unlike
		' GetExposure, where X and Y come first.
		Return ObjInner.GetUserLoad(Name, Num, Diaph, FX, FY, MZ, X, Y)
	End Function

	''' <summary>
	''' Set members take every value by value. A caller that omits the trailing optionals sends
	''' SolidGrossRatio 0.2 and UserExposure False on to ObjInner.
	''' </summary>
	Private Function cAutoWind_SetASCE702(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal ASCECase As Integer, ByVal ASCEe1 As Double, ByVal ASCEe2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, ByVal Kd As Double, Optional ByVal SolidGrossRatio As Double = 0.2, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetASCE702
		' Nineteen values are passed. Because the parameters here are ByVal, nothing ObjInner
		' assigns to its copies reaches the caller, and the return value is the only thing the
		' caller gets back.
		Return ObjInner.SetASCE702(Name, ExposureFrom, DirAngle, Cpw, Cpl, ASCECase, ASCEe1, ASCEe2, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, Kzt, GustFactor, Kd, SolidGrossRatio, UserExposure)
	End Function

	''' <summary>
	''' SetASCE705 has the same parameters and defaults as SetASCE702 and SetASCE710, so a different
	''' member name in the body below would still be accepted.
	''' </summary>
	Private Function cAutoWind_SetASCE705(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal ASCECase As Integer, ByVal ASCEe1 As Double, ByVal ASCEe2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, ByVal Kd As Double, Optional ByVal SolidGrossRatio As Double = 0.2, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetASCE705
		' SolidGrossRatio and UserExposure always reach ObjInner with a value, whether the caller
		' gave them or took the defaults, because VB fills omitted optionals before the call.
		Return ObjInner.SetASCE705(Name, ExposureFrom, DirAngle, Cpw, Cpl, ASCECase, ASCEe1, ASCEe2, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, Kzt, GustFactor, Kd, SolidGrossRatio, UserExposure)
	End Function

	''' <summary>
	''' Callers reach this member through cAutoWind, and VB fills omitted optionals at the call site
	''' from the declaration the call binds to. The defaults on cAutoWind are therefore the ones
	''' that take effect, and those written here should be kept equal to them.
	''' </summary>
	Private Function cAutoWind_SetASCE710(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal ASCECase As Integer, ByVal ASCEe1 As Double, ByVal ASCEe2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, ByVal Kd As Double, Optional ByVal SolidGrossRatio As Double = 0.2, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetASCE710
		' No CheckVersionMethod guard, so SetASCE710 reaches ObjInner unconditionally, unlike
		' SetASCE716.
		Return ObjInner.SetASCE710(Name, ExposureFrom, DirAngle, Cpw, Cpl, ASCECase, ASCEe1, ASCEe2, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, Kzt, GustFactor, Kd, SolidGrossRatio, UserExposure)
	End Function

	''' <summary>
	''' Same version rule and same CheckVersionMethod arguments as GetASCE716. On refusal nothing
	''' reaches ObjInner and -99 is returned.
	''' </summary>
	Private Function cAutoWind_SetASCE716(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal ASCECase As Integer, ByVal ASCEe1 As Double, ByVal ASCEe2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal Kzt As Double, ByVal GustFactor As Double, ByVal Kd As Double, Optional ByVal SolidGrossRatio As Double = 0.2, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetASCE716
		' When this test fails, that is, when CheckVersionMethod returns True, the If body is
		' skipped and the method returns -99 below.
		If Not CheckVersionMethod(1.016, 1.016, 1.016, 0, 0) Then
			' Eighteen values without ImportanceFactor. The two optionals keep the 0.2 and False
			' defaults of the nineteen-argument Set forms.
			Return ObjInner.SetASCE716(Name, ExposureFrom, DirAngle, Cpw, Cpl, ASCECase, ASCEe1, ASCEe2, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, Kzt, GustFactor, Kd, SolidGrossRatio, UserExposure)
		End If
		' Reached only when CheckVersionMethod returned True. For example, a caller passing
		' WindSpeed 40 gets -99 back, and ObjInner never receives the 40.
		Return -99
	End Function

	''' <summary>
	''' For ASCE788 and ASCE795 only UserExposure is optional, defaulting to False.
	''' </summary>
	Private Function cAutoWind_SetASCE788(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal GustFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetASCE788
		' Thirteen values, of which only UserExposure may be omitted, so a twelve-argument call
		' forwards UserExposure as False.
		Return ObjInner.SetASCE788(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, GustFactor, UserExposure)
	End Function

	''' <summary>
	''' Fourteen values, with Kzt twelfth, between ImportanceFactor and GustFactor, as in
	''' GetASCE795.
	''' </summary>
	Private Function cAutoWind_SetASCE795(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetASCE795
		' Forwarded to SetASCE795 with no version check.
		Return ObjInner.SetASCE795(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, Kzt, GustFactor, UserExposure)
	End Function

	''' <summary>
	''' Twenty values, and only UserExposure is optional. CycloneRegion, a Boolean, is fifteenth and
	''' required.
	''' </summary>
	Private Function cAutoWind_SetASNZS117022002(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal Ka As Double, ByVal Kc As Double, ByVal Kl As Double, ByVal Kp As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Cat As Integer, ByVal CycloneRegion As Boolean, ByVal Md As Double, ByVal Ms As Double, ByVal Mt As Double, ByVal Cdyn As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetASNZS117022002
		' Ka, Kc, Kl and Kp travel in positions six to nine, in the same order GetASNZS117022002
		' returns them, so a read-then-write round trip can reuse the same variables.
		Return ObjInner.SetASNZS117022002(Name, ExposureFrom, DirAngle, Cpw, Cpl, Ka, Kc, Kl, Kp, UserZ, TopZ, BottomZ, WindSpeed, Cat, CycloneRegion, Md, Ms, Mt, Cdyn, UserExposure)
	End Function

	''' <summary>
	''' Like its Get form, this Set takes an Integer ASCECase as its fifteenth value where the 2002
	''' form takes the Boolean CycloneRegion.
	''' </summary>
	Private Function cAutoWind_SetASNZS117022011(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal Ka As Double, ByVal Kc As Double, ByVal Kl As Double, ByVal Kp As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Cat As Integer, ByVal ASCECase As Integer, ByVal Md As Double, ByVal Ms As Double, ByVal Mt As Double, ByVal Cdyn As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetASNZS117022011
		' Forwarded with no version check. The nineteen required values plus UserExposure always
		' reach ObjInner as twenty arguments.
		Return ObjInner.SetASNZS117022011(Name, ExposureFrom, DirAngle, Cpw, Cpl, Ka, Kc, Kl, Kp, UserZ, TopZ, BottomZ, WindSpeed, Cat, ASCECase, Md, Ms, Mt, Cdyn, UserExposure)
	End Function

	''' <summary>
	''' UserGust is optional (False) and follows GustFactor, the reverse of the order in GetBOCA96.
	''' </summary>
	Private Function cAutoWind_SetBOCA96(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal GustFactor As Double, Optional ByVal UserGust As Boolean = False, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetBOCA96
		' Forwards GustFactor and then UserGust, the order this Set declares. A twelve-argument
		' call passes False for both UserGust and UserExposure.
		Return ObjInner.SetBOCA96(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, GustFactor, UserGust, UserExposure)
	End Function

	''' <summary>
	''' Twelve values, of which only UserExposure is optional. Ve, Ca and Cr are required Doubles.
	''' </summary>
	Private Function cAutoWind_SetBS639995(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Ve As Double, ByVal Ca As Double, ByVal Cr As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetBS639995
		' Forwarded to SetBS639995 with no version check.
		Return ObjInner.SetBS639995(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Ve, Ca, Cr, UserExposure)
	End Function

	''' <summary>
	''' Fifteen values. BuildingWidth and Us again occupy the Cpw and Cpl positions, and only
	''' UserExposure is optional.
	''' </summary>
	Private Function cAutoWind_SetChinese2002(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal BuildingWidth As Double, ByVal Us As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WZero As Double, ByVal Rt As Integer, ByVal PhiZOpt As Integer, ByVal T1Opt As Integer, ByVal UserT As Double, ByVal DampRatio As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetChinese2002
		' Rt, PhiZOpt and T1Opt are forwarded as Integers between the Doubles WZero and UserT.
		Return ObjInner.SetChinese2002(Name, ExposureFrom, DirAngle, BuildingWidth, Us, UserZ, TopZ, BottomZ, WZero, Rt, PhiZOpt, T1Opt, UserT, DampRatio, UserExposure)
	End Function

	''' <summary>
	''' Seventeen values. UniformTaper and BHoverB0 are required, not optional, so a caller moving
	''' from SetChinese2002 must supply both.
	''' </summary>
	Private Function cAutoWind_SetChinese2002_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal BuildingWidth As Double, ByVal Us As Double, ByVal UniformTaper As Boolean, ByVal BHoverB0 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WZero As Double, ByVal Rt As Integer, ByVal PhiZOpt As Integer, ByVal T1Opt As Integer, ByVal UserT As Double, ByVal DampRatio As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetChinese2002_1
		' Forwarded to SetChinese2002_1 with no version check.
		Return ObjInner.SetChinese2002_1(Name, ExposureFrom, DirAngle, BuildingWidth, Us, UniformTaper, BHoverB0, UserZ, TopZ, BottomZ, WZero, Rt, PhiZOpt, T1Opt, UserT, DampRatio, UserExposure)
	End Function

	''' <summary>
	''' Same seventeen parameters as SetChinese2002_1; the call below is what picks the 2010 member.
	''' </summary>
	Private Function cAutoWind_SetChinese2010(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal BuildingWidth As Double, ByVal Us As Double, ByVal UniformTaper As Boolean, ByVal BHoverB0 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WZero As Double, ByVal Rt As Integer, ByVal PhiZOpt As Integer, ByVal T1Opt As Integer, ByVal UserT As Double, ByVal DampRatio As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetChinese2010
		' Forwarded to SetChinese2010 with no version check.
		Return ObjInner.SetChinese2010(Name, ExposureFrom, DirAngle, BuildingWidth, Us, UniformTaper, BHoverB0, UserZ, TopZ, BottomZ, WZero, Rt, PhiZOpt, T1Opt, UserT, DampRatio, UserExposure)
	End Function

	''' <summary>
	''' Fourteen values, of which only UserExposure is optional. Terrain is an Integer and Orography
	''' a Double.
	''' </summary>
	Private Function cAutoWind_SetEurocode12005(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Terrain As Integer, ByVal Orography As Double, ByVal K1 As Double, ByVal CsCd As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetEurocode12005
		' Forwarded to SetEurocode12005 with no version check.
		Return ObjInner.SetEurocode12005(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, Terrain, Orography, K1, CsCd, UserExposure)
	End Function

	''' <summary>
	''' Fifteen values. Rho is required and sits right before the optional UserExposure.
	''' </summary>
	Private Function cAutoWind_SetEurocode12005_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Terrain As Integer, ByVal Orography As Double, ByVal K1 As Double, ByVal CsCd As Double, ByVal Rho As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetEurocode12005_1
		' Forwarded with no version check. Rho is the fourteenth argument, as in
		' GetEurocode12005_1.
		Return ObjInner.SetEurocode12005_1(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, Terrain, Orography, K1, CsCd, Rho, UserExposure)
	End Function

	''' <summary>
	''' Takes the values for a single diaphragm, while GetExposure returns all of them as arrays.
	''' </summary>
	Private Function cAutoWind_SetExposure(ByVal Name As String, ByVal Diaph As String, ByVal X As Double, ByVal Y As Double, ByVal Width As Double, ByVal Height As Double) As Integer Implements cAutoWind.SetExposure
		' Six arguments and no count, since one call describes one diaphragm. Width corresponds to
		' MyWidth on the Get side, and the order Diaph, X, Y, Width, Height matches the array
		' order GetExposure returns.
		Return ObjInner.SetExposure(Name, Diaph, X, Y, Width, Height)
	End Function

	''' <summary>
	''' Depth goes between Width and Height, in the same place as MyDepth in GetExposure_1.
	''' </summary>
	Private Function cAutoWind_SetExposure_1(ByVal Name As String, ByVal Diaph As String, ByVal X As Double, ByVal Y As Double, ByVal Width As Double, ByVal Depth As Double, ByVal Height As Double) As Integer Implements cAutoWind.SetExposure_1
		' Seven arguments. X and Y come before the three size values Width, Depth and Height.
		Return ObjInner.SetExposure_1(Name, Diaph, X, Y, Width, Depth, Height)
	End Function

	''' <summary>
	''' Fourteen values. [Class] is escaped because Class is a keyword, and only UserExposure is
	''' optional.
	''' </summary>
	Private Function cAutoWind_SetIS8751987(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Terrain As Integer, ByVal [Class] As Integer, ByVal K1 As Double, ByVal K3 As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetIS8751987
		' Forwarded with no version check. K1 and K3 go as the twelfth and thirteenth arguments.
		Return ObjInner.SetIS8751987(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, Terrain, [Class], K1, K3, UserExposure)
	End Function

	''' <summary>
	''' ImportanceFactor is a ByVal Integer, so a Double from the caller must be converted before
	''' this method receives it. VB rounds such conversions to the nearest integer with halves going
	''' to even, so 1.5 arrives as 2 and 2.5 also as 2.
	''' </summary>
	Private Function cAutoWind_SetIS8752015(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal TerrainCategory As Integer, ByVal ImportanceFactor As Integer, ByVal k1 As Double, ByVal k3 As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetIS8752015
		' Forwarded with no version check. TerrainCategory and ImportanceFactor, both Integers,
		' are the tenth and eleventh arguments.
		Return ObjInner.SetIS8752015(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, TerrainCategory, ImportanceFactor, k1, k3, UserExposure)
	End Function

	''' <summary>
	''' Ten values, the fewest of any Set that carries Cpw and Cpl. Only UserExposure is optional.
	''' </summary>
	Private Function cAutoWind_SetMexican(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetMexican
		' Forwarded to SetMexican with no version check.
		Return ObjInner.SetMexican(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, UserExposure)
	End Function

	''' <summary>
	''' Twelve values, with Q ninth followed by GustFactor and ImportanceFactor. Only UserExposure
	''' is optional.
	''' </summary>
	Private Function cAutoWind_SetNBCC2005(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetNBCC2005
		' Forwarded to SetNBCC2005 with no version check.
		Return ObjInner.SetNBCC2005(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Q, GustFactor, ImportanceFactor, UserExposure)
	End Function

	''' <summary>
	''' Same twelve parameters as SetNBCC2005, so the member called below is what selects this
	''' edition.
	''' </summary>
	Private Function cAutoWind_SetNBCC2010(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetNBCC2010
		' Forwarded to SetNBCC2010 with no version check.
		Return ObjInner.SetNBCC2010(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Q, GustFactor, ImportanceFactor, UserExposure)
	End Function

	''' <summary>
	''' Fifteen values. TerrainType, CeWindward and CeLeeward are required and sit after
	''' ImportanceFactor.
	''' </summary>
	Private Function cAutoWind_SetNBCC2010_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal ImportanceFactor As Double, ByVal TerrainType As Integer, ByVal CeWindward As Double, ByVal CeLeeward As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetNBCC2010_1
		' Forwarded to SetNBCC2010_1 with no version check.
		Return ObjInner.SetNBCC2010_1(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Q, GustFactor, ImportanceFactor, TerrainType, CeWindward, CeLeeward, UserExposure)
	End Function

	''' <summary>
	''' Nineteen values, all required except UserExposure. NBCCCase is an Integer at position six.
	''' </summary>
	Private Function cAutoWind_SetNBCC2015(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal NBCCCase As Integer, ByVal e1 As Double, ByVal e2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal TopographicFactor As Double, ByVal ImportanceFactor As Double, ByVal TerrainType As Integer, ByVal CeWindward As Double, ByVal CeLeeward As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetNBCC2015
		' Forwarded with no version check. As in GetNBCC2015, TopographicFactor is the fourteenth
		' argument and ImportanceFactor the fifteenth.
		Return ObjInner.SetNBCC2015(Name, ExposureFrom, DirAngle, Cpw, Cpl, NBCCCase, e1, e2, UserZ, TopZ, BottomZ, Q, GustFactor, TopographicFactor, ImportanceFactor, TerrainType, CeWindward, CeLeeward, UserExposure)
	End Function

	''' <summary>
	''' Eleven values, with only Q and GustFactor after the eight-value head.
	''' </summary>
	Private Function cAutoWind_SetNBCC95(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetNBCC95
		' Forwarded to SetNBCC95 with no version check.
		Return ObjInner.SetNBCC95(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Q, GustFactor, UserExposure)
	End Function

	''' <summary>
	''' Takes only the pattern name; no code parameters are passed.
	''' </summary>
	Private Function cAutoWind_SetNone(ByVal Name As String) As Integer Implements cAutoWind.SetNone
		' Its result is ObjInner's SetNone result, and no version check or other logic runs here.
		Return ObjInner.SetNone(Name)
	End Function

	''' <summary>
	''' Fourteen values, ending with cp and the optional UserExposure.
	''' </summary>
	Private Function cAutoWind_SetNTC2008(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Vb As Double, ByVal ExposureCategory As Integer, ByVal ct As Double, ByVal cd As Double, ByVal cp As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetNTC2008
		' Forwarded to SetNTC2008 with no version check.
		Return ObjInner.SetNTC2008(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Vb, ExposureCategory, ct, cd, cp, UserExposure)
	End Function

	''' <summary>
	''' On refusal nothing reaches ObjInner and -99 is returned. The CheckVersionMethod arguments
	''' match the other NTC _1 members.
	''' </summary>
	Private Function cAutoWind_SetNTC2008_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal vr As Double, ByVal ExposureCategory As Integer, ByVal ct As Double, ByVal cd As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetNTC2008_1
		' Same five arguments as the guards in the other three NTC _1 members. When
		' CheckVersionMethod returns False, the call goes through and ObjInner's result is
		' returned.
		If Not CheckVersionMethod(1.031, 1.031, 1.031, 0, 0) Then
			' Thirteen arguments reach ObjInner, with vr ninth and no cp.
			Return ObjInner.SetNTC2008_1(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, vr, ExposureCategory, ct, cd, UserExposure)
		End If
		' Reached only when CheckVersionMethod returned True. The values in ct, cd and the rest
		' are then dropped without being passed on.
		Return -99
	End Function

	''' <summary>
	''' Same fourteen parameters as SetNTC2008; only the ObjInner member below differs.
	''' </summary>
	Private Function cAutoWind_SetNTC2018(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Vb As Double, ByVal ExposureCategory As Integer, ByVal ct As Double, ByVal cd As Double, ByVal cp As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetNTC2018
		' Forwarded to SetNTC2018 with no version check.
		Return ObjInner.SetNTC2018(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Vb, ExposureCategory, ct, cd, cp, UserExposure)
	End Function

	''' <summary>
	''' Thirteen values, the same shape as SetNTC2008_1.
	''' </summary>
	Private Function cAutoWind_SetNTC2018_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal vr As Double, ByVal ExposureCategory As Integer, ByVal ct As Double, ByVal cd As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetNTC2018_1
		' The guard is identical to those in the other NTC _1 members.
		If Not CheckVersionMethod(1.031, 1.031, 1.031, 0, 0) Then
			' Forwards vr, ExposureCategory, ct and cd, then UserExposure, which is False when the
			' caller omits it.
			Return ObjInner.SetNTC2018_1(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, vr, ExposureCategory, ct, cd, UserExposure)
		End If
		' Refusal result. The plain SetNTC2018 above has no such path, so it never returns a -99
		' of the wrapper's own.
		Return -99
	End Function

	''' <summary>
	''' Only UserExposure is optional. LoadingType comes before ExposureFrom, as in
	''' GetSP20133302016.
	''' </summary>
	Private Function cAutoWind_SetSP20133302016(ByVal Name As String, ByVal LoadingType As Integer, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cp As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal StructureType As Integer, ByVal LogDecrement As Integer, ByVal BuildingWidth As Double, ByVal BuildingDepth As Double, ByVal Zeq As Double, ByVal WindDistrict As Integer, ByVal WindPressure As Double, ByVal TerrainType As Integer, ByVal LimitFreq As Double, ByVal ModalCase As String, ByVal FirstValMode As Integer, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetSP20133302016
		' Twenty arguments. ModalCase is ByVal here, unlike the ByRef String in the Get form, so
		' nothing ObjInner assigns to it returns to the caller.
		Return ObjInner.SetSP20133302016(Name, LoadingType, ExposureFrom, DirAngle, Cp, UserZ, TopZ, BottomZ, StructureType, LogDecrement, BuildingWidth, BuildingDepth, Zeq, WindDistrict, WindPressure, TerrainType, LimitFreq, ModalCase, FirstValMode, UserExposure)
	End Function

	''' <summary>
	''' Twelve values, of which only UserExposure is optional.
	''' </summary>
	Private Function cAutoWind_SetUBC94(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetUBC94
		' Forwarded to SetUBC94 with no version check.
		Return ObjInner.SetUBC94(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, UserExposure)
	End Function

	''' <summary>
	''' Same twelve parameters as SetUBC94.
	''' </summary>
	Private Function cAutoWind_SetUBC97(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetUBC97
		' Forwarded to SetUBC97 with no version check.
		Return ObjInner.SetUBC97(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, UserExposure)
	End Function

	''' <summary>
	''' Takes one diaphragm's FX, FY, MZ and point per call, while GetUserLoad returns them as
	''' arrays.
	''' </summary>
	Private Function cAutoWind_SetUserLoad(ByVal Name As String, ByVal Diaph As String, ByVal FX As Double, ByVal FY As Double, ByVal MZ As Double, ByVal X As Double, ByVal Y As Double) As Integer Implements cAutoWind.SetUserLoad
		' Seven arguments. FX, FY and MZ come before X and Y, the same order as the arrays
		' GetUserLoad returns.
		Return ObjInner.SetUserLoad(Name, Diaph, FX, FY, MZ, X, Y)
	End Function

	''' <summary>
	''' The API4F2008 members carry no pressure coefficients. The _1 forms add ShieldingFactor after
	''' SSLFactor.
	''' </summary>
	Private Function cAutoWind_GetAPI4F2008(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef SSLFactor As Double) As Integer Implements cAutoWind.GetAPI4F2008
		' Eight arguments, none of them UserExposure. With no Cpw and Cpl pair, UserZ follows
		' DirAngle directly, and WindSpeed and SSLFactor are the only code values.
		Return ObjInner.GetAPI4F2008(Name, ExposureFrom, DirAngle, UserZ, TopZ, BottomZ, WindSpeed, SSLFactor)
	End Function

	''' <summary>
	''' Nine arguments, with ShieldingFactor last.
	''' </summary>
	Private Function cAutoWind_GetAPI4F2008_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef SSLFactor As Double, ByRef ShieldingFactor As Double) As Integer Implements cAutoWind.GetAPI4F2008_1
		' Forwarded with no version check, even though this is a _1 form.
		Return ObjInner.GetAPI4F2008_1(Name, ExposureFrom, DirAngle, UserZ, TopZ, BottomZ, WindSpeed, SSLFactor, ShieldingFactor)
	End Function

	''' <summary>
	''' Eight values and no Optional parameters, so unlike the code Sets other than the API4F2008
	''' pair, a caller must pass every value. There is no UserExposure here.
	''' </summary>
	Private Function cAutoWind_SetAPI4F2008(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal SSLFactor As Double) As Integer Implements cAutoWind.SetAPI4F2008
		' Forwarded to SetAPI4F2008 with no version check.
		Return ObjInner.SetAPI4F2008(Name, ExposureFrom, DirAngle, UserZ, TopZ, BottomZ, WindSpeed, SSLFactor)
	End Function

	''' <summary>
	''' Nine values, with ShieldingFactor required and last.
	''' </summary>
	Private Function cAutoWind_SetAPI4F2008_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal SSLFactor As Double, ByVal ShieldingFactor As Double) As Integer Implements cAutoWind.SetAPI4F2008_1
		' Forwarded to SetAPI4F2008_1 with no version check.
		Return ObjInner.SetAPI4F2008_1(Name, ExposureFrom, DirAngle, UserZ, TopZ, BottomZ, WindSpeed, SSLFactor, ShieldingFactor)
	End Function

	''' <summary>
	''' Both values go to the base class unchanged. This class declares no fields of its own, so
	''' ObjInner and the version check both come from cWrapper.
	''' </summary>
	Public Sub New(ByVal objInner As Object, ByVal version As Double)
		' VB requires a MyBase.New call to be the constructor's first statement. Nothing follows
		' it, and every member above uses ObjInner, which this class never assigns itself.
		MyBase.New(objInner, version)
	End Sub
End Class
