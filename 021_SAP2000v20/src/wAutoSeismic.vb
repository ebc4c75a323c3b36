''' <summary>
''' Implements the cAutoSeismic interface by handing every member straight to the ObjInner object
''' held by the cWrapper base class, with the same arguments in the same order, and returning the
''' inner Integer result unchanged. Members come mostly in Get/Set pairs: Get members take Name by
''' value and pass their ByRef outputs through to the inner call, while Set members pass values,
''' except the ASCE716 pair's nDir array. The class keeps no state of its own, so any required call
''' order, validation or defaulting is whatever the inner object applies. Every implementing member
''' is Private, so callers reach them only through a cAutoSeismic reference, and the two
''' constructors decide how the base obtains ObjInner.
''' </summary>
Friend Class wAutoSeismic
    Inherits cWrapper(Of cAutoSeismic)
    Implements cAutoSeismic

    ''' <summary>
    ''' Gets the IBC2006 parameters for the named load. All 23 arguments are forwarded by position,
    ''' so this list must stay in the interface's order: PeriodFlag comes before CtType here, the
    ''' reverse of the NBCC members. Because the outputs are ByRef and passed on as they are, the
    ''' caller's variables are the ones the inner call can fill. Nothing here sets defaults for
    ''' them.
    ''' </summary>
    Private Function GetIBC2006(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef CtType As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef R As Double, ByRef Omega As Double, ByRef Cd As Double, ByRef I As Double, ByRef IBC2006Option As Integer, ByRef Latitude As Double, ByRef Longitude As Double, ByRef ZipCode As String, ByRef Ss As Double, ByRef S1 As Double, ByRef Tl As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double) As Integer Implements cAutoSeismic.GetIBC2006
        ' The Integer returned by the inner call is passed back untouched. This wrapper neither
        ' inspects nor translates it, so callers must read success or failure the same way they
        ' would from the inner object.
        Return ObjInner.GetIBC2006(Name, DirFlag, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, IBC2006Option, Latitude, Longitude, ZipCode, Ss, S1, Tl, SiteClass, Fa, Fv)
    End Function

    ''' <summary>
    ''' Mirror of GetIBC2006 with the same 23 parameters in the same order, all passed by value.
    ''' Swapping two same-typed neighbours such as PeriodFlag and CtType, both Integer, would still
    ''' compile and would silently misroute the values.
    ''' </summary>
    Private Function SetIBC2006(Name As String, DirFlag As Integer, Eccen As Double, PeriodFlag As Integer, CtType As Integer, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, R As Double, Omega As Double, Cd As Double, I As Double, IBC2006Option As Integer, Latitude As Double, Longitude As Double, ZipCode As String, Ss As Double, S1 As Double, Tl As Double, SiteClass As Integer, Fa As Double, Fv As Double) As Integer Implements cAutoSeismic.SetIBC2006
        ' ZipCode is a String next to the numeric site inputs. It is forwarded as given, with no
        ' trimming or null handling in this layer.
        Return ObjInner.SetIBC2006(Name, DirFlag, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, IBC2006Option, Latitude, Longitude, ZipCode, Ss, S1, Tl, SiteClass, Fa, Fv)
    End Function

    ''' <summary>
    ''' Gets the AS11702007 set. The shared leading block is Name, DirFlag, Eccen, PeriodFlag, Ct,
    ''' UserT, UserZ, TopZ, BottomZ, followed by five AS2007-prefixed values. Ct here is a Double
    ''' coefficient, unlike the Integer CtType of the IBC members.
    ''' </summary>
    Private Function GetAS11702007(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef AS2007SiteClass As Integer, ByRef AS2007Kp As Double, ByRef AS2007Z As Double, ByRef AS2007Sp As Double, ByRef AS2007Mu As Double) As Integer Implements cAutoSeismic.GetAS11702007
        Return ObjInner.GetAS11702007(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, AS2007SiteClass, AS2007Kp, AS2007Z, AS2007Sp, AS2007Mu)
    End Function

    ''' <summary>
    ''' BOCA96 getter: the shared leading block with Ct, then four BOCA96 doubles (Aa, Av, S, R).
    ''' That makes 13 arguments, forwarded positionally.
    ''' </summary>
    Private Function GetBOCA96(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef BOCA96Aa As Double, ByRef BOCA96Av As Double, ByRef BOCA96S As Double, ByRef BOCA96R As Double) As Integer Implements cAutoSeismic.GetBOCA96
        Return ObjInner.GetBOCA96(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, BOCA96Aa, BOCA96Av, BOCA96S, BOCA96R)
    End Function

    ''' <summary>
    ''' Chinese2002 getter. It has no Ct argument, so UserT follows PeriodFlag directly. JGJ32002SI
    ''' is the only Integer among the trailing six values, and EnhancementFactor comes last.
    ''' </summary>
    Private Function GetChinese2002(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef JGJ32002AlphaMax As Double, ByRef JGJ32002SI As Integer, ByRef JGJ32002DampRatio As Double, ByRef JGJ32002Tg As Double, ByRef JGJ32002PTDF As Double, ByRef EnhancementFactor As Double) As Integer Implements cAutoSeismic.GetChinese2002
        Return ObjInner.GetChinese2002(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, JGJ32002AlphaMax, JGJ32002SI, JGJ32002DampRatio, JGJ32002Tg, JGJ32002PTDF, EnhancementFactor)
    End Function

    ''' <summary>
    ''' Chinese2010 getter with the same 14-parameter shape as GetChinese2002, including the
    ''' JGJ32002-prefixed names. Only the inner member called differs, so a change to one signature
    ''' has to be repeated on the other.
    ''' </summary>
    Private Function GetChinese2010(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef JGJ32002AlphaMax As Double, ByRef JGJ32002SI As Integer, ByRef JGJ32002DampRatio As Double, ByRef JGJ32002Tg As Double, ByRef JGJ32002PTDF As Double, ByRef EnhancementFactor As Double) As Integer Implements cAutoSeismic.GetChinese2010
        Return ObjInner.GetChinese2010(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, JGJ32002AlphaMax, JGJ32002SI, JGJ32002DampRatio, JGJ32002Tg, JGJ32002PTDF, EnhancementFactor)
    End Function

    ''' <summary>
    ''' Gets diaphragm eccentricity overrides. Num, Diaph and Eccen are ByRef, and the arrays are
    ''' array variables rather than elements. The inner call can therefore size or replace them, and
    ''' the caller should not rely on preallocated lengths being kept.
    ''' </summary>
    Private Function GetDiaphragmEccentricityOverride(Name As String, ByRef Num As Integer, ByRef Diaph As String(), ByRef Eccen As Double()) As Integer Implements cAutoSeismic.GetDiaphragmEccentricityOverride
        Return ObjInner.GetDiaphragmEccentricityOverride(Name, Num, Diaph, Eccen)
    End Function

    ''' <summary>
    ''' Eurocode82004 getter. After the shared block with Ct, the order is GroundType, SpectrumType,
    ''' then Ag, Beta, Q, Lambda. Note that the _1 variant below puts SpectrumType before
    ''' GroundType.
    ''' </summary>
    Private Function GetEurocode82004(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef EURO2004GroundType As Integer, ByRef EURO2004SpectrumType As Integer, ByRef EURO2004Ag As Double, ByRef EURO2004Beta As Double, ByRef EURO2004Q As Double, ByRef EURO2004Lambda As Double) As Integer Implements cAutoSeismic.GetEurocode82004
        Return ObjInner.GetEurocode82004(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, EURO2004GroundType, EURO2004SpectrumType, EURO2004Ag, EURO2004Beta, EURO2004Q, EURO2004Lambda)
    End Function

    ''' <summary>
    ''' Eurocode82004_1 getter with 20 parameters: Country, SpectrumType and GroundType (all
    ''' Integer), then Ag, S, Tb, Tc, Td, Beta, Q, Lambda. The three leading Integers are easy to
    ''' swap without a compile error.
    ''' </summary>
    Private Function GetEurocode82004_1(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef EURO2004Country As Integer, ByRef EURO2004SpectrumType As Integer, ByRef EURO2004GroundType As Integer, ByRef EURO2004Ag As Double, ByRef EURO2004S As Double, ByRef EURO2004Tb As Double, ByRef EURO2004Tc As Double, ByRef EURO2004Td As Double, ByRef EURO2004Beta As Double, ByRef EURO2004Q As Double, ByRef EURO2004Lambda As Double) As Integer Implements cAutoSeismic.GetEurocode82004_1
        Return ObjInner.GetEurocode82004_1(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, EURO2004Country, EURO2004SpectrumType, EURO2004GroundType, EURO2004Ag, EURO2004S, EURO2004Tb, EURO2004Tc, EURO2004Td, EURO2004Beta, EURO2004Q, EURO2004Lambda)
    End Function

    ''' <summary>
    ''' IBC2003 getter: the shared block with Ct, then Sg, SeismicCoeffFlag and Site as Integers,
    ''' followed by Ss, S1, Fa, Fv, R, Omega, Cd as doubles. That is 19 arguments in total.
    ''' </summary>
    Private Function GetIBC2003(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Sg As Integer, ByRef SeismicCoeffFlag As Integer, ByRef Site As Integer, ByRef Ss As Double, ByRef S1 As Double, ByRef Fa As Double, ByRef Fv As Double, ByRef R As Double, ByRef Omega As Double, ByRef Cd As Double) As Integer Implements cAutoSeismic.GetIBC2003
        Return ObjInner.GetIBC2003(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, Sg, SeismicCoeffFlag, Site, Ss, S1, Fa, Fv, R, Omega, Cd)
    End Function

    ''' <summary>
    ''' IS1893_2002 getter: the shared block with Ct, then INZFlag, INZ, INS, INI, INR. INS is an
    ''' Integer while INZ, INI and INR are Double, so the types alone pin most of the positions.
    ''' </summary>
    Private Function GetIS1893_2002(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef INZFlag As Integer, ByRef INZ As Double, ByRef INS As Integer, ByRef INI As Double, ByRef INR As Double) As Integer Implements cAutoSeismic.GetIS1893_2002
        Return ObjInner.GetIS1893_2002(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, INZFlag, INZ, INS, INI, INR)
    End Function

    ''' <summary>
    ''' NBCC2005 getter. Unlike the IBC members, CtType precedes PeriodFlag here, and both are
    ''' Integer. Then come PGA, four spectral values S02..S2, SiteClass, Fa, Fv, I, Mv, Rd, Ro: 21
    ''' arguments.
    ''' </summary>
    Private Function GetNBCC2005(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef CtType As Integer, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef PGA As Double, ByRef S02 As Double, ByRef S05 As Double, ByRef S1 As Double, ByRef S2 As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double, ByRef I As Double, ByRef Mv As Double, ByRef Rd As Double, ByRef Ro As Double) As Integer Implements cAutoSeismic.GetNBCC2005
        Return ObjInner.GetNBCC2005(Name, DirFlag, Eccen, CtType, PeriodFlag, UserT, UserZ, TopZ, BottomZ, PGA, S02, S05, S1, S2, SiteClass, Fa, Fv, I, Mv, Rd, Ro)
    End Function

    ''' <summary>
    ''' NBCC2010 getter: the same layout as NBCC2005 with S4 inserted after S2, giving five spectral
    ''' values and 22 arguments. CtType still comes before PeriodFlag.
    ''' </summary>
    Private Function GetNBCC2010(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef CtType As Integer, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef PGA As Double, ByRef S02 As Double, ByRef S05 As Double, ByRef S1 As Double, ByRef S2 As Double, ByRef S4 As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double, ByRef I As Double, ByRef Mv As Double, ByRef Rd As Double, ByRef Ro As Double) As Integer Implements cAutoSeismic.GetNBCC2010
        Return ObjInner.GetNBCC2010(Name, DirFlag, Eccen, CtType, PeriodFlag, UserT, UserZ, TopZ, BottomZ, PGA, S02, S05, S1, S2, S4, SiteClass, Fa, Fv, I, Mv, Rd, Ro)
    End Function

    ''' <summary>
    ''' NBCC2015 getter with 27 arguments: six spectral values S02, S05, S1, S2, S5, S10, then
    ''' SiteClass, then six matching factors F02..F10 in place of Fa/Fv. Each S value lines up
    ''' positionally with its F counterpart.
    ''' </summary>
    Private Function GetNBCC2015(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef CtType As Integer, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef PGA As Double, ByRef S02 As Double, ByRef S05 As Double, ByRef S1 As Double, ByRef S2 As Double, ByRef S5 As Double, ByRef S10 As Double, ByRef SiteClass As Integer, ByRef F02 As Double, ByRef F05 As Double, ByRef F1 As Double, ByRef F2 As Double, ByRef F5 As Double, ByRef F10 As Double, ByRef I As Double, ByRef Mv As Double, ByRef Rd As Double, ByRef Ro As Double) As Integer Implements cAutoSeismic.GetNBCC2015
        Return ObjInner.GetNBCC2015(Name, DirFlag, Eccen, CtType, PeriodFlag, UserT, UserZ, TopZ, BottomZ, PGA, S02, S05, S1, S2, S5, S10, SiteClass, F02, F05, F1, F2, F5, F10, I, Mv, Rd, Ro)
    End Function

    ''' <summary>
    ''' NBCC95 getter. PFlag and Ds sit between Eccen and PeriodFlag, and Za, Zv and ZvFlag are all
    ''' Integers before Zvr, I, F, R. That gives 17 arguments.
    ''' </summary>
    Private Function GetNBCC95(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PFlag As Integer, ByRef Ds As Double, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Za As Integer, ByRef Zv As Integer, ByRef ZvFlag As Integer, ByRef Zvr As Double, ByRef I As Double, ByRef F As Double, ByRef R As Double) As Integer Implements cAutoSeismic.GetNBCC95
        Return ObjInner.GetNBCC95(Name, DirFlag, Eccen, PFlag, Ds, PeriodFlag, UserT, UserZ, TopZ, BottomZ, Za, Zv, ZvFlag, Zvr, I, F, R)
    End Function

    ''' <summary>
    ''' NEHRP97 getter: the shared block with Ct, then NEHRP97Sg, SeismicCoeffFlag and Site as
    ''' Integers, followed by Ss, S1, Fa, Fv, R. This is the same shape as IBC2003 without Omega and
    ''' Cd.
    ''' </summary>
    Private Function GetNEHRP97(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef NEHRP97Sg As Integer, ByRef NEHRP97SeismicCoeffFlag As Integer, ByRef NEHRP97Site As Integer, ByRef NEHRP97Ss As Double, ByRef NEHRP97S1 As Double, ByRef NEHRP97Fa As Double, ByRef NEHRP97Fv As Double, ByRef NEHRP97R As Double) As Integer Implements cAutoSeismic.GetNEHRP97
        Return ObjInner.GetNEHRP97(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, NEHRP97Sg, NEHRP97SeismicCoeffFlag, NEHRP97Site, NEHRP97Ss, NEHRP97S1, NEHRP97Fa, NEHRP97Fv, NEHRP97R)
    End Function

    ''' <summary>
    ''' NTC2008 getter with 26 arguments. C1Type follows PeriodFlag, and the site values run
    ''' ParamsOption, Latitude, Longitude, Island, LimitState, UsageClass, NomLife, PeakAccel, F0,
    ''' Tc, then SpecType, SoilType, Topography, hRatio, Damping, q, lambda.
    ''' </summary>
    Private Function GetNTC2008(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef C1Type As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef ParamsOption As Integer, ByRef Latitude As Double, ByRef Longitude As Double, ByRef Island As Integer, ByRef LimitState As Integer, ByRef UsageClass As Integer, ByRef NomLife As Double, ByRef PeakAccel As Double, ByRef F0 As Double, ByRef Tc As Double, ByRef SpecType As Integer, ByRef SoilType As Integer, ByRef Topography As Integer, ByRef hRatio As Double, ByRef Damping As Double, ByRef q As Double, ByRef lambda As Double) As Integer Implements cAutoSeismic.GetNTC2008
        Return ObjInner.GetNTC2008(Name, DirFlag, Eccen, PeriodFlag, C1Type, UserT, UserZ, TopZ, BottomZ, ParamsOption, Latitude, Longitude, Island, LimitState, UsageClass, NomLife, PeakAccel, F0, Tc, SpecType, SoilType, Topography, hRatio, Damping, q, lambda)
    End Function

    ''' <summary>
    ''' NTC2018 getter: NTC2008's list without C1Type, so 25 arguments, with UserT directly after
    ''' PeriodFlag.
    ''' </summary>
    Private Function GetNTC2018(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef ParamsOption As Integer, ByRef Latitude As Double, ByRef Longitude As Double, ByRef Island As Integer, ByRef LimitState As Integer, ByRef UsageClass As Integer, ByRef NomLife As Double, ByRef PeakAccel As Double, ByRef F0 As Double, ByRef Tc As Double, ByRef SpecType As Integer, ByRef SoilType As Integer, ByRef Topography As Integer, ByRef hRatio As Double, ByRef Damping As Double, ByRef q As Double, ByRef lambda As Double) As Integer Implements cAutoSeismic.GetNTC2018
        Return ObjInner.GetNTC2018(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, ParamsOption, Latitude, Longitude, Island, LimitState, UsageClass, NomLife, PeakAccel, F0, Tc, SpecType, SoilType, Topography, hRatio, Damping, q, lambda)
    End Function

    ''' <summary>
    ''' NZS11702004 getter with 14 arguments. It has no Ct, and NZS2004SiteClass is the only Integer
    ''' after the shared block. The _1 and _2 variants further down extend this same list at its
    ''' end.
    ''' </summary>
    Private Function GetNZS11702004(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef NZS2004SiteClass As Integer, ByRef NZS2004Z As Double, ByRef NZS2004R As Double, ByRef NZS2004Dist As Double, ByRef NZS2004Sp As Double, ByRef NZS2004Mu As Double) As Integer Implements cAutoSeismic.GetNZS11702004
        Return ObjInner.GetNZS11702004(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, NZS2004SiteClass, NZS2004Z, NZS2004R, NZS2004Dist, NZS2004Sp, NZS2004Mu)
    End Function

    ''' <summary>
    ''' UBC94 getter: the shared block with Ct, then UBC94ZFlag (Integer) and the Z, S, I, Rw
    ''' doubles.
    ''' </summary>
    Private Function GetUBC94(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef UBC94ZFlag As Integer, ByRef UBC94Z As Double, ByRef UBC94S As Double, ByRef UBC94I As Double, ByRef UBC94Rw As Double) As Integer Implements cAutoSeismic.GetUBC94
        Return ObjInner.GetUBC94(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, UBC94ZFlag, UBC94Z, UBC94S, UBC94I, UBC94Rw)
    End Function

    ''' <summary>
    ''' UBC97 getter with 21 arguments. The Integers SeismicCoeffFlag and SoilProfileType come
    ''' first, then Z, Ca, Cv. NearSourceFlag and SourceType are Integers again, followed by Dist,
    ''' Na, Nv, I, R.
    ''' </summary>
    Private Function GetUBC97(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef UBC97SeismicCoeffFlag As Integer, ByRef UBC97SoilProfileType As Integer, ByRef UBC97Z As Double, ByRef UBC97Ca As Double, ByRef UBC97Cv As Double, ByRef UBC97NearSourceFlag As Integer, ByRef UBC97SourceType As Integer, ByRef UBC97Dist As Double, ByRef UBC97Na As Double, ByRef UBC97Nv As Double, ByRef UBC97I As Double, ByRef UBC97R As Double) As Integer Implements cAutoSeismic.GetUBC97
        Return ObjInner.GetUBC97(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, UBC97SeismicCoeffFlag, UBC97SoilProfileType, UBC97Z, UBC97Ca, UBC97Cv, UBC97NearSourceFlag, UBC97SourceType, UBC97Dist, UBC97Na, UBC97Nv, UBC97I, UBC97R)
    End Function

    ''' <summary>
    ''' UBC97Iso getter. Unlike most members it has no PeriodFlag or UserT: UserZ follows Eccen
    ''' directly. The Iso-prefixed list ends with Ri, Bd, KDmax, KDmin, for 18 arguments.
    ''' </summary>
    Private Function GetUBC97Iso(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef UBC97IsoSeismicCoeffFlag As Integer, ByRef UBC97IsoSoilProfileType As Integer, ByRef UBC97IsoZ As Double, ByRef UBC97IsoCv As Double, ByRef UBC97IsoNearSourceFlag As Integer, ByRef UBC97IsoSourceType As Integer, ByRef UBC97IsoDist As Double, ByRef UBC97IsoNv As Double, ByRef UBC97IsoRi As Double, ByRef UBC97IsoBd As Double, ByRef UBC97IsoKDmax As Double, ByRef UBC97IsoKDmin As Double) As Integer Implements cAutoSeismic.GetUBC97Iso
        Return ObjInner.GetUBC97Iso(Name, DirFlag, Eccen, UserZ, TopZ, BottomZ, UBC97IsoSeismicCoeffFlag, UBC97IsoSoilProfileType, UBC97IsoZ, UBC97IsoCv, UBC97IsoNearSourceFlag, UBC97IsoSourceType, UBC97IsoDist, UBC97IsoNv, UBC97IsoRi, UBC97IsoBd, UBC97IsoKDmax, UBC97IsoKDmin)
    End Function

    ''' <summary>
    ''' User-coefficient getter: DirFlag, Eccen, UserZ, TopZ and BottomZ, then the two doubles C and
    ''' K. This is the shortest of the directional getters, with 8 arguments.
    ''' </summary>
    Private Function GetUserCoefficient(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef C As Double, ByRef K As Double) As Integer Implements cAutoSeismic.GetUserCoefficient
        Return ObjInner.GetUserCoefficient(Name, DirFlag, Eccen, UserZ, TopZ, BottomZ, C, K)
    End Function

    ''' <summary>
    ''' User-load getter. MyType and Eccen are scalars, while Num plus five Double arrays (FX, FY,
    ''' MZ, X, Y) and the Diaph String array are ByRef. The inner call can therefore replace each
    ''' array, and the caller's arrays are parallel only as the inner object fills them.
    ''' </summary>
    Private Function GetUserLoad(Name As String, ByRef MyType As Integer, ByRef Eccen As Double, ByRef Num As Integer, ByRef Diaph As String(), ByRef FX As Double(), ByRef FY As Double(), ByRef MZ As Double(), ByRef X As Double(), ByRef Y As Double()) As Integer Implements cAutoSeismic.GetUserLoad
        Return ObjInner.GetUserLoad(Name, MyType, Eccen, Num, Diaph, FX, FY, MZ, X, Y)
    End Function

    ''' <summary>
    ''' Setter counterpart of GetAS11702007 with the same 14 values in the same order, passed by
    ''' value. The caller's variables cannot be changed by this call.
    ''' </summary>
    Private Function SetAS11702007(Name As String, DirFlag As Integer, Eccen As Double, PeriodFlag As Integer, Ct As Double, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, AS2007SiteClass As Integer, AS2007Kp As Double, AS2007Z As Double, AS2007Sp As Double, AS2007Mu As Double) As Integer Implements cAutoSeismic.SetAS11702007
        Return ObjInner.SetAS11702007(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, AS2007SiteClass, AS2007Kp, AS2007Z, AS2007Sp, AS2007Mu)
    End Function

    ''' <summary>
    ''' BOCA96 setter, matching GetBOCA96 position for position.
    ''' </summary>
    Private Function SetBOCA96(Name As String, DirFlag As Integer, Eccen As Double, PeriodFlag As Integer, Ct As Double, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, BOCA96Aa As Double, BOCA96Av As Double, BOCA96S As Double, BOCA96R As Double) As Integer Implements cAutoSeismic.SetBOCA96
        Return ObjInner.SetBOCA96(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, BOCA96Aa, BOCA96Av, BOCA96S, BOCA96R)
    End Function

    ''' <summary>
    ''' Chinese2002 setter. JGJ32002Si differs only in case from the getter's JGJ32002SI, which VB
    ''' treats as the same identifier. Binding is positional anyway.
    ''' </summary>
    Private Function SetChinese2002(Name As String, DirFlag As Integer, Eccen As Double, PeriodFlag As Integer, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, JGJ32002AlphaMax As Double, JGJ32002Si As Integer, JGJ32002DampRatio As Double, JGJ32002Tg As Double, JGJ32002PTDF As Double, EnhancementFactor As Double) As Integer Implements cAutoSeismic.SetChinese2002
        Return ObjInner.SetChinese2002(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, JGJ32002AlphaMax, JGJ32002Si, JGJ32002DampRatio, JGJ32002Tg, JGJ32002PTDF, EnhancementFactor)
    End Function

    ''' <summary>
    ''' Chinese2010 setter, the same shape as SetChinese2002. Only the inner member invoked differs.
    ''' </summary>
    Private Function SetChinese2010(Name As String, DirFlag As Integer, Eccen As Double, PeriodFlag As Integer, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, JGJ32002AlphaMax As Double, JGJ32002Si As Integer, JGJ32002DampRatio As Double, JGJ32002Tg As Double, JGJ32002PTDF As Double, EnhancementFactor As Double) As Integer Implements cAutoSeismic.SetChinese2010
        Return ObjInner.SetChinese2010(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, JGJ32002AlphaMax, JGJ32002Si, JGJ32002DampRatio, JGJ32002Tg, JGJ32002PTDF, EnhancementFactor)
    End Function

    ''' <summary>
    ''' Sets one diaphragm's override rather than a whole list. An omitted Delete argument is filled
    ''' in by the compiler from the declaration the call binds to; a caller using this signature
    ''' gets False, so the call sets rather than deletes.
    ''' </summary>
    Private Function SetDiaphragmEccentricityOverride(Name As String, Diaph As String, Eccen As Double, Optional Delete As Boolean = False) As Integer Implements cAutoSeismic.SetDiaphragmEccentricityOverride
        Return ObjInner.SetDiaphragmEccentricityOverride(Name, Diaph, Eccen, Delete)
    End Function

    ''' <summary>
    ''' Eurocode82004 setter. GroundType comes before SpectrumType here, while SetEurocode82004_1
    ''' puts SpectrumType second and GroundType third.
    ''' </summary>
    Private Function SetEurocode82004(Name As String, DirFlag As Integer, Eccen As Double, PeriodFlag As Integer, Ct As Double, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, EURO2004GroundType As Integer, EURO2004SpectrumType As Integer, EURO2004Ag As Double, EURO2004Beta As Double, EURO2004Q As Double, EURO2004Lambda As Double) As Integer Implements cAutoSeismic.SetEurocode82004
        Return ObjInner.SetEurocode82004(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, EURO2004GroundType, EURO2004SpectrumType, EURO2004Ag, EURO2004Beta, EURO2004Q, EURO2004Lambda)
    End Function

    ''' <summary>
    ''' Eurocode82004_1 setter with the 20 values of its getter. Country, SpectrumType and
    ''' GroundType are all Integer, so keeping this order is what keeps them apart.
    ''' </summary>
    Private Function SetEurocode82004_1(Name As String, DirFlag As Integer, Eccen As Double, PeriodFlag As Integer, Ct As Double, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, EURO2004Country As Integer, EURO2004SpectrumType As Integer, EURO2004GroundType As Integer, EURO2004Ag As Double, EURO2004S As Double, EURO2004Tb As Double, EURO2004Tc As Double, EURO2004Td As Double, EURO2004Beta As Double, EURO2004Q As Double, EURO2004Lambda As Double) As Integer Implements cAutoSeismic.SetEurocode82004_1
        Return ObjInner.SetEurocode82004_1(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, EURO2004Country, EURO2004SpectrumType, EURO2004GroundType, EURO2004Ag, EURO2004S, EURO2004Tb, EURO2004Tc, EURO2004Td, EURO2004Beta, EURO2004Q, EURO2004Lambda)
    End Function

    ''' <summary>
    ''' IBC2003 setter, positionally identical to GetIBC2003 with 19 values.
    ''' </summary>
    Private Function SetIBC2003(Name As String, DirFlag As Integer, Eccen As Double, PeriodFlag As Integer, Ct As Double, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, Sg As Integer, SeismicCoeffFlag As Integer, Site As Integer, Ss As Double, S1 As Double, Fa As Double, Fv As Double, R As Double, Omega As Double, Cd As Double) As Integer Implements cAutoSeismic.SetIBC2003
        Return ObjInner.SetIBC2003(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, Sg, SeismicCoeffFlag, Site, Ss, S1, Fa, Fv, R, Omega, Cd)
    End Function

    ''' <summary>
    ''' IS1893_2002 setter; INS stays an Integer between the INZ and INI doubles.
    ''' </summary>
    Private Function SetIS1893_2002(Name As String, DirFlag As Integer, Eccen As Double, PeriodFlag As Integer, Ct As Double, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, INZFlag As Integer, INZ As Double, INS As Integer, INI As Double, INR As Double) As Integer Implements cAutoSeismic.SetIS1893_2002
        Return ObjInner.SetIS1893_2002(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, INZFlag, INZ, INS, INI, INR)
    End Function

    ''' <summary>
    ''' NBCC2005 setter. As in its getter, CtType precedes PeriodFlag, and all 21 values are passed
    ''' on unchanged.
    ''' </summary>
    Private Function SetNBCC2005(Name As String, DirFlag As Integer, Eccen As Double, CtType As Integer, PeriodFlag As Integer, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, PGA As Double, S02 As Double, S05 As Double, S1 As Double, S2 As Double, SiteClass As Integer, Fa As Double, Fv As Double, I As Double, Mv As Double, Rd As Double, Ro As Double) As Integer Implements cAutoSeismic.SetNBCC2005
        Return ObjInner.SetNBCC2005(Name, DirFlag, Eccen, CtType, PeriodFlag, UserT, UserZ, TopZ, BottomZ, PGA, S02, S05, S1, S2, SiteClass, Fa, Fv, I, Mv, Rd, Ro)
    End Function

    ''' <summary>
    ''' NBCC2010 setter, adding S4 after S2 compared with NBCC2005.
    ''' </summary>
    Private Function SetNBCC2010(Name As String, DirFlag As Integer, Eccen As Double, CtType As Integer, PeriodFlag As Integer, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, PGA As Double, S02 As Double, S05 As Double, S1 As Double, S2 As Double, S4 As Double, SiteClass As Integer, Fa As Double, Fv As Double, I As Double, Mv As Double, Rd As Double, Ro As Double) As Integer Implements cAutoSeismic.SetNBCC2010
        Return ObjInner.SetNBCC2010(Name, DirFlag, Eccen, CtType, PeriodFlag, UserT, UserZ, TopZ, BottomZ, PGA, S02, S05, S1, S2, S4, SiteClass, Fa, Fv, I, Mv, Rd, Ro)
    End Function

    ''' <summary>
    ''' NBCC2015 setter with 27 values. A caller shifting one of the twelve S/F doubles by a
    ''' position would still compile, but every value after the shift would land on the wrong
    ''' factor.
    ''' </summary>
    Private Function SetNBCC2015(Name As String, DirFlag As Integer, Eccen As Double, CtType As Integer, PeriodFlag As Integer, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, PGA As Double, S02 As Double, S05 As Double, S1 As Double, S2 As Double, S5 As Double, S10 As Double, SiteClass As Integer, F02 As Double, F05 As Double, F1 As Double, F2 As Double, F5 As Double, F10 As Double, I As Double, Mv As Double, Rd As Double, Ro As Double) As Integer Implements cAutoSeismic.SetNBCC2015
        Return ObjInner.SetNBCC2015(Name, DirFlag, Eccen, CtType, PeriodFlag, UserT, UserZ, TopZ, BottomZ, PGA, S02, S05, S1, S2, S5, S10, SiteClass, F02, F05, F1, F2, F5, F10, I, Mv, Rd, Ro)
    End Function

    ''' <summary>
    ''' NBCC95 setter with PFlag and Ds before PeriodFlag, mirroring GetNBCC95.
    ''' </summary>
    Private Function SetNBCC95(Name As String, DirFlag As Integer, Eccen As Double, PFlag As Integer, Ds As Double, PeriodFlag As Integer, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, Za As Integer, Zv As Integer, ZvFlag As Integer, Zvr As Double, I As Double, F As Double, R As Double) As Integer Implements cAutoSeismic.SetNBCC95
        Return ObjInner.SetNBCC95(Name, DirFlag, Eccen, PFlag, Ds, PeriodFlag, UserT, UserZ, TopZ, BottomZ, Za, Zv, ZvFlag, Zvr, I, F, R)
    End Function

    ''' <summary>
    ''' NEHRP97 setter, mirroring GetNEHRP97 with 17 values.
    ''' </summary>
    Private Function SetNEHRP97(Name As String, DirFlag As Integer, Eccen As Double, PeriodFlag As Integer, Ct As Double, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, NEHRP97Sg As Integer, NEHRP97SeismicCoeffFlag As Integer, NEHRP97Site As Integer, NEHRP97Ss As Double, NEHRP97S1 As Double, NEHRP97Fa As Double, NEHRP97Fv As Double, NEHRP97R As Double) As Integer Implements cAutoSeismic.SetNEHRP97
        Return ObjInner.SetNEHRP97(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, NEHRP97Sg, NEHRP97SeismicCoeffFlag, NEHRP97Site, NEHRP97Ss, NEHRP97S1, NEHRP97Fa, NEHRP97Fv, NEHRP97R)
    End Function

    ''' <summary>
    ''' Takes only Name and forwards it. It is the one Set member here with no parameter block and
    ''' no Get counterpart.
    ''' </summary>
    Private Function SetNone(Name As String) As Integer Implements cAutoSeismic.SetNone
        Return ObjInner.SetNone(Name)
    End Function

    ''' <summary>
    ''' NTC2008 setter. The value the getter calls Tc is named Tcs here; binding is positional, so
    ''' it still reaches the inner call's nineteenth argument.
    ''' </summary>
    Private Function SetNTC2008(Name As String, DirFlag As Integer, Eccen As Double, PeriodFlag As Integer, C1Type As Integer, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, ParamsOption As Integer, Latitude As Double, Longitude As Double, Island As Integer, LimitState As Integer, UsageClass As Integer, NomLife As Double, PeakAccel As Double, F0 As Double, Tcs As Double, SpecType As Integer, SoilType As Integer, Topography As Integer, hRatio As Double, Damping As Double, q As Double, lambda As Double) As Integer Implements cAutoSeismic.SetNTC2008
        Return ObjInner.SetNTC2008(Name, DirFlag, Eccen, PeriodFlag, C1Type, UserT, UserZ, TopZ, BottomZ, ParamsOption, Latitude, Longitude, Island, LimitState, UsageClass, NomLife, PeakAccel, F0, Tcs, SpecType, SoilType, Topography, hRatio, Damping, q, lambda)
    End Function

    ''' <summary>
    ''' NTC2018 setter with 25 values, also using Tcs in the slot where the getter has Tc.
    ''' </summary>
    Private Function SetNTC2018(Name As String, DirFlag As Integer, Eccen As Double, PeriodFlag As Integer, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, ParamsOption As Integer, Latitude As Double, Longitude As Double, Island As Integer, LimitState As Integer, UsageClass As Integer, NomLife As Double, PeakAccel As Double, F0 As Double, Tcs As Double, SpecType As Integer, SoilType As Integer, Topography As Integer, hRatio As Double, Damping As Double, q As Double, lambda As Double) As Integer Implements cAutoSeismic.SetNTC2018
        Return ObjInner.SetNTC2018(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, ParamsOption, Latitude, Longitude, Island, LimitState, UsageClass, NomLife, PeakAccel, F0, Tcs, SpecType, SoilType, Topography, hRatio, Damping, q, lambda)
    End Function

    ''' <summary>
    ''' NZS11702004 setter with 14 values. The _1 and _2 setters below append TSite and single-story
    ''' inputs to this list.
    ''' </summary>
    Private Function SetNZS11702004(Name As String, DirFlag As Integer, Eccen As Double, PeriodFlag As Integer, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, NZS2004SiteClass As Integer, NZS2004Z As Double, NZS2004R As Double, NZS2004Dist As Double, NZS2004Sp As Double, NZS2004Mu As Double) As Integer Implements cAutoSeismic.SetNZS11702004
        Return ObjInner.SetNZS11702004(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, NZS2004SiteClass, NZS2004Z, NZS2004R, NZS2004Dist, NZS2004Sp, NZS2004Mu)
    End Function

    ''' <summary>
    ''' UBC94 setter; UBC94RW differs only in case from the getter's UBC94Rw and names the same
    ''' value.
    ''' </summary>
    Private Function SetUBC94(Name As String, DirFlag As Integer, Eccen As Double, PeriodFlag As Integer, Ct As Double, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, UBC94ZFlag As Integer, UBC94Z As Double, UBC94S As Double, UBC94I As Double, UBC94RW As Double) As Integer Implements cAutoSeismic.SetUBC94
        Return ObjInner.SetUBC94(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, UBC94ZFlag, UBC94Z, UBC94S, UBC94I, UBC94RW)
    End Function

    ''' <summary>
    ''' UBC97 setter, positionally identical to GetUBC97 with 21 values.
    ''' </summary>
    Private Function SetUBC97(Name As String, DirFlag As Integer, Eccen As Double, PeriodFlag As Integer, Ct As Double, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, UBC97SeismicCoeffFlag As Integer, UBC97SoilProfileType As Integer, UBC97Z As Double, UBC97Ca As Double, UBC97Cv As Double, UBC97NearSourceFlag As Integer, UBC97SourceType As Integer, UBC97Dist As Double, UBC97Na As Double, UBC97Nv As Double, UBC97I As Double, UBC97R As Double) As Integer Implements cAutoSeismic.SetUBC97
        Return ObjInner.SetUBC97(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, UBC97SeismicCoeffFlag, UBC97SoilProfileType, UBC97Z, UBC97Ca, UBC97Cv, UBC97NearSourceFlag, UBC97SourceType, UBC97Dist, UBC97Na, UBC97Nv, UBC97I, UBC97R)
    End Function

    ''' <summary>
    ''' UBC97Iso setter with no PeriodFlag or UserT, matching its getter's 18 values.
    ''' </summary>
    Private Function SetUBC97Iso(Name As String, DirFlag As Integer, Eccen As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, UBC97IsoSeismicCoeffFlag As Integer, UBC97IsoSoilProfileType As Integer, UBC97IsoZ As Double, UBC97IsoCv As Double, UBC97IsoNearSourceFlag As Integer, UBC97IsoSourceType As Integer, UBC97IsoDist As Double, UBC97IsoNv As Double, UBC97IsoRi As Double, UBC97IsoBd As Double, UBC97IsoKDmax As Double, UBC97IsoKDmin As Double) As Integer Implements cAutoSeismic.SetUBC97Iso
        Return ObjInner.SetUBC97Iso(Name, DirFlag, Eccen, UserZ, TopZ, BottomZ, UBC97IsoSeismicCoeffFlag, UBC97IsoSoilProfileType, UBC97IsoZ, UBC97IsoCv, UBC97IsoNearSourceFlag, UBC97IsoSourceType, UBC97IsoDist, UBC97IsoNv, UBC97IsoRi, UBC97IsoBd, UBC97IsoKDmax, UBC97IsoKDmin)
    End Function

    ''' <summary>
    ''' User-coefficient setter forwarding DirFlag, Eccen, the three Z values, C and K.
    ''' </summary>
    Private Function SetUserCoefficient(Name As String, DirFlag As Integer, Eccen As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, C As Double, K As Double) As Integer Implements cAutoSeismic.SetUserCoefficient
        Return ObjInner.SetUserCoefficient(Name, DirFlag, Eccen, UserZ, TopZ, BottomZ, C, K)
    End Function

    ''' <summary>
    ''' Chooses the user-load mode; the per-diaphragm values go through SetUserLoadValue. Through
    ''' this signature an omitted Eccen becomes 0.05: for example, SetUserLoad(Name, MyType)
    ''' forwards (Name, MyType, 0.05). A call through cAutoSeismic uses the default declared on the
    ''' interface instead.
    ''' </summary>
    Private Function SetUserLoad(Name As String, MyType As Integer, Optional Eccen As Double = 0.05) As Integer Implements cAutoSeismic.SetUserLoad
        Return ObjInner.SetUserLoad(Name, MyType, Eccen)
    End Function

    ''' <summary>
    ''' Adds one diaphragm's FX, FY and MZ. When X and Y are omitted through this signature they
    ''' arrive at the inner call as 0 and 0; whether the inner object treats 0 as a real coordinate
    ''' is up to it.
    ''' </summary>
    Private Function SetUserLoadValue(Name As String, Diaph As String, FX As Double, FY As Double, MZ As Double, Optional X As Double = 0, Optional Y As Double = 0) As Integer Implements cAutoSeismic.SetUserLoadValue
        Return ObjInner.SetUserLoadValue(Name, Diaph, FX, FY, MZ, X, Y)
    End Function

    ''' <summary>
    ''' IBC2009 getter, identical in shape to GetIBC2006 apart from IBC2009Option. It has 23
    ''' arguments with PeriodFlag before CtType.
    ''' </summary>
    Private Function GetIBC2009(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef CtType As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef R As Double, ByRef Omega As Double, ByRef Cd As Double, ByRef I As Double, ByRef IBC2009Option As Integer, ByRef Latitude As Double, ByRef Longitude As Double, ByRef ZipCode As String, ByRef Ss As Double, ByRef S1 As Double, ByRef Tl As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double) As Integer Implements cAutoSeismic.GetIBC2009
        Return ObjInner.GetIBC2009(Name, DirFlag, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, IBC2009Option, Latitude, Longitude, ZipCode, Ss, S1, Tl, SiteClass, Fa, Fv)
    End Function

    ''' <summary>
    ''' IBC2012 getter, the same 23-argument layout as GetIBC2009 with IBC2012Option.
    ''' </summary>
    Private Function GetIBC2012(Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef CtType As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef R As Double, ByRef Omega As Double, ByRef Cd As Double, ByRef I As Double, ByRef IBC2012Option As Integer, ByRef Latitude As Double, ByRef Longitude As Double, ByRef ZipCode As String, ByRef Ss As Double, ByRef S1 As Double, ByRef Tl As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double) As Integer Implements cAutoSeismic.GetIBC2012
        Return ObjInner.GetIBC2012(Name, DirFlag, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, IBC2012Option, Latitude, Longitude, ZipCode, Ss, S1, Tl, SiteClass, Fa, Fv)
    End Function

    ''' <summary>
    ''' IBC2009 setter, mirroring its getter by value.
    ''' </summary>
    Private Function SetIBC2009(Name As String, DirFlag As Integer, Eccen As Double, PeriodFlag As Integer, CtType As Integer, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, R As Double, Omega As Double, Cd As Double, I As Double, IBC2009Option As Integer, Latitude As Double, Longitude As Double, ZipCode As String, Ss As Double, S1 As Double, Tl As Double, SiteClass As Integer, Fa As Double, Fv As Double) As Integer Implements cAutoSeismic.SetIBC2009
        Return ObjInner.SetIBC2009(Name, DirFlag, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, IBC2009Option, Latitude, Longitude, ZipCode, Ss, S1, Tl, SiteClass, Fa, Fv)
    End Function

    ''' <summary>
    ''' IBC2012 setter, mirroring its getter by value.
    ''' </summary>
    Private Function SetIBC2012(Name As String, DirFlag As Integer, Eccen As Double, PeriodFlag As Integer, CtType As Integer, UserT As Double, UserZ As Boolean, TopZ As Double, BottomZ As Double, R As Double, Omega As Double, Cd As Double, I As Double, IBC2012Option As Integer, Latitude As Double, Longitude As Double, ZipCode As String, Ss As Double, S1 As Double, Tl As Double, SiteClass As Integer, Fa As Double, Fv As Double) As Integer Implements cAutoSeismic.SetIBC2012
        Return ObjInner.SetIBC2012(Name, DirFlag, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, IBC2012Option, Latitude, Longitude, ZipCode, Ss, S1, Tl, SiteClass, Fa, Fv)
    End Function

    ''' <summary>
    ''' Wraps an already-obtained object. The argument is handed to the base constructor unchecked,
    ''' so a wrong type or Nothing surfaces only when a member reaches ObjInner.
    ''' </summary>
    Public Sub New(objInner As Object)
        MyBase.New(objInner)
    End Sub

    ''' <summary>
    ''' Second construction path, taking a channel name. With a String argument, overload resolution
    ''' picks this overload over the Object one because String is the more specific match, so
    ''' New("abc") runs here rather than wrapping the string as an object.
    ''' </summary>
    Public Sub New(channelName As String)
        MyBase.New(channelName)
    End Sub

    ' Pass-through of the members the newer edition adds (as the bridge API's wrapper).
    Private Function cAutoSeismic_GetNZS11702004_1(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef NZS2004SiteClass As Integer, ByRef NZS2004Z As Double, ByRef NZS2004R As Double, ByRef NZS2004Dist As Double, ByRef NZS2004Sp As Double, ByRef NZS2004Mu As Double, ByRef NZS2004ConsiderTSite As Boolean, ByRef NZS2004TSite As Double) As Integer Implements cAutoSeismic.GetNZS11702004_1
        ' Extends the NZS11702004 getter with two trailing outputs, NZS2004ConsiderTSite (Boolean)
        ' and NZS2004TSite (Double), giving 16 arguments. The first 14 keep the base member's
        ' order.
        Return ObjInner.GetNZS11702004_1(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, NZS2004SiteClass, NZS2004Z, NZS2004R, NZS2004Dist, NZS2004Sp, NZS2004Mu, NZS2004ConsiderTSite, NZS2004TSite)
    End Function
    ''' <summary>
    ''' Adds NZS2004ConsiderSingleStory as a seventeenth, Boolean output after the _1 list. The
    ''' Implements clause, not the cAutoSeismic_ prefix, is what ties this method to the interface
    ''' member.
    ''' </summary>
    Private Function cAutoSeismic_GetNZS11702004_2(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef NZS2004SiteClass As Integer, ByRef NZS2004Z As Double, ByRef NZS2004R As Double, ByRef NZS2004Dist As Double, ByRef NZS2004Sp As Double, ByRef NZS2004Mu As Double, ByRef NZS2004ConsiderTSite As Boolean, ByRef NZS2004TSite As Double, ByRef NZS2004ConsiderSingleStory As Boolean) As Integer Implements cAutoSeismic.GetNZS11702004_2
        ' Forwards all 17 ByRef arguments, so the three Booleans the caller passes (UserZ,
        ' ConsiderTSite, ConsiderSingleStory) are the variables the inner call can set.
        Return ObjInner.GetNZS11702004_2(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, NZS2004SiteClass, NZS2004Z, NZS2004R, NZS2004Dist, NZS2004Sp, NZS2004Mu, NZS2004ConsiderTSite, NZS2004TSite, NZS2004ConsiderSingleStory)
    End Function
    ''' <summary>
    ''' ASCE716 getter. Directions come back as nDir, a ByRef Boolean array, instead of the Integer
    ''' DirFlag used elsewhere, and there is no location or ZipCode block. Its layout is IBC2006's
    ''' without the option, latitude, longitude and zip inputs: 19 arguments.
    ''' </summary>
    Private Function cAutoSeismic_GetASCE716(ByVal Name As String, ByRef nDir() As Boolean, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef CtType As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef R As Double, ByRef Omega As Double, ByRef Cd As Double, ByRef I As Double, ByRef Ss As Double, ByRef S1 As Double, ByRef Tl As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double) As Integer Implements cAutoSeismic.GetASCE716
        ' nDir is forwarded as the caller's array variable, so its length and contents after the
        ' call are whatever the inner member leaves there.
        Return ObjInner.GetASCE716(Name, nDir, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, Ss, S1, Tl, SiteClass, Fa, Fv)
    End Function
    ''' <summary>
    ''' NZS11702004_1 setter. The explicit ByVal matches the default of the earlier setters, so
    ''' behaviour is the same by-value passing.
    ''' </summary>
    Private Function cAutoSeismic_SetNZS11702004_1(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal NZS2004SiteClass As Integer, ByVal NZS2004Z As Double, ByVal NZS2004R As Double, ByVal NZS2004Dist As Double, ByVal NZS2004Sp As Double, ByVal NZS2004Mu As Double, ByVal NZS2004ConsiderTSite As Boolean, ByVal NZS2004TSite As Double) As Integer Implements cAutoSeismic.SetNZS11702004_1
        ' The 16 values keep the getter's order, with ConsiderTSite and TSite after NZS2004Mu.
        Return ObjInner.SetNZS11702004_1(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, NZS2004SiteClass, NZS2004Z, NZS2004R, NZS2004Dist, NZS2004Sp, NZS2004Mu, NZS2004ConsiderTSite, NZS2004TSite)
    End Function
    ''' <summary>
    ''' NZS11702004_2 setter, adding ConsiderSingleStory as the last value after the _1 list.
    ''' </summary>
    Private Function cAutoSeismic_SetNZS11702004_2(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal NZS2004SiteClass As Integer, ByVal NZS2004Z As Double, ByVal NZS2004R As Double, ByVal NZS2004Dist As Double, ByVal NZS2004Sp As Double, ByVal NZS2004Mu As Double, ByVal NZS2004ConsiderTSite As Boolean, ByVal NZS2004TSite As Double, ByVal NZS2004ConsiderSingleStory As Boolean) As Integer Implements cAutoSeismic.SetNZS11702004_2
        ' All 17 values go through unchanged; this layer applies no defaults to the new Boolean.
        Return ObjInner.SetNZS11702004_2(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, NZS2004SiteClass, NZS2004Z, NZS2004R, NZS2004Dist, NZS2004Sp, NZS2004Mu, NZS2004ConsiderTSite, NZS2004TSite, NZS2004ConsiderSingleStory)
    End Function
    ''' <summary>
    ''' ASCE716 setter. nDir is declared ByRef even though every other argument is ByVal, so the
    ''' inner call receives the caller's array variable itself and no copy of the directions is made
    ''' here.
    ''' </summary>
    Private Function cAutoSeismic_SetASCE716(ByVal Name As String, ByRef nDir() As Boolean, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal CtType As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal R As Double, ByVal Omega As Double, ByVal Cd As Double, ByVal I As Double, ByVal Ss As Double, ByVal S1 As Double, ByVal Tl As Double, ByVal SiteClass As Integer, ByVal Fa As Double, ByVal Fv As Double) As Integer Implements cAutoSeismic.SetASCE716
        ' The remaining 18 values follow nDir in the getter's order, from Eccen through Fv.
        Return ObjInner.SetASCE716(Name, nDir, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, Ss, S1, Tl, SiteClass, Fa, Fv)
    End Function
    ''' <summary>
    ''' ASCE716_1 getter with exactly the same 19-argument list as GetASCE716. Only the inner member
    ''' it calls distinguishes the two.
    ''' </summary>
    Private Function cAutoSeismic_GetASCE716_1(ByVal Name As String, ByRef nDir() As Boolean, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef CtType As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef R As Double, ByRef Omega As Double, ByRef Cd As Double, ByRef I As Double, ByRef Ss As Double, ByRef S1 As Double, ByRef Tl As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double) As Integer Implements cAutoSeismic.GetASCE716_1
        ' As in GetASCE716, nDir and every scalar are ByRef and go to the inner call as they are.
        Return ObjInner.GetASCE716_1(Name, nDir, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, Ss, S1, Tl, SiteClass, Fa, Fv)
    End Function
    ''' <summary>
    ''' ASCE716_1 setter, the same shape as SetASCE716, including the ByRef nDir array.
    ''' </summary>
    Private Function cAutoSeismic_SetASCE716_1(ByVal Name As String, ByRef nDir() As Boolean, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal CtType As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal R As Double, ByVal Omega As Double, ByVal Cd As Double, ByVal I As Double, ByVal Ss As Double, ByVal S1 As Double, ByVal Tl As Double, ByVal SiteClass As Integer, ByVal Fa As Double, ByVal Fv As Double) As Integer Implements cAutoSeismic.SetASCE716_1
        ' The Integer result of SetASCE716_1 is returned as is, consistent with every other member
        ' of the class.
        Return ObjInner.SetASCE716_1(Name, nDir, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, Ss, S1, Tl, SiteClass, Fa, Fv)
    End Function
End Class
