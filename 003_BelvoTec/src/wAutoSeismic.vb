''' <summary>
''' Forwards each cAutoSeismic member to the inner object held by the cWrapper base and returns that
''' object's Integer result unchanged. Arguments go on in the order they are declared. Getters pass
''' their ByRef slots straight through, so whatever the inner call writes reaches the caller's
''' variables; setters pass ByVal inputs. Six members first call CheckVersionMethod, and when it
''' returns True they return -99 without reaching the inner object. Every interface member is
''' Private, so callers reach them only through a cAutoSeismic reference; the class declares no
''' fields, and the inner object and version go to the base constructor.
''' </summary>
Friend Class wAutoSeismic
    Inherits cWrapper(Of cAutoSeismic)
    Implements cAutoSeismic

    ''' <summary>
    ''' Takes 23 arguments, with PeriodFlag before CtType. The NBCC getters below take CtType before
    ''' PeriodFlag, so a call copied between the two families needs those two Integer arguments
    ''' swapped. The compiler will not flag that swap. ZipCode is a ByRef String, so the inner call
    ''' may hand back a different string instance.
    ''' </summary>
    Private Function GetIBC2006(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef CtType As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef R As Double, ByRef Omega As Double, ByRef Cd As Double, ByRef I As Double, ByRef IBC2006Option As Integer, ByRef Latitude As Double, ByRef Longitude As Double, ByRef ZipCode As String, ByRef Ss As Double, ByRef S1 As Double, ByRef Tl As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double) As Integer Implements cAutoSeismic.GetIBC2006
        ' Name is the only ByVal input. Every other argument is an output slot for the inner
        ' getter, and its return code comes back with no check or translation here.
        Return ObjInner.GetIBC2006(Name, DirFlag, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, IBC2006Option, Latitude, Longitude, ZipCode, Ss, S1, Tl, SiteClass, Fa, Fv)
    End Function
    ''' <summary>
    ''' Keeps exactly the parameter order of GetIBC2006, so values read with the getter can be
    ''' passed back here in the same positions. All inputs are ByVal, so nothing the inner setter
    ''' does to its parameters reaches the caller.
    ''' </summary>
    Private Function SetIBC2006(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal CtType As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal R As Double, ByVal Omega As Double, ByVal Cd As Double, ByVal I As Double, ByVal IBC2006Option As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal ZipCode As String, ByVal Ss As Double, ByVal S1 As Double, ByVal Tl As Double, ByVal SiteClass As Integer, ByVal Fa As Double, ByVal Fv As Double) As Integer Implements cAutoSeismic.SetIBC2006
        Return ObjInner.SetIBC2006(Name, DirFlag, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, IBC2006Option, Latitude, Longitude, ZipCode, Ss, S1, Tl, SiteClass, Fa, Fv)
    End Function
    ''' <summary>
    ''' Unlike the IBC getters, takes a Boolean array nDir in place of the single DirFlag and has no
    ''' Option, Latitude, Longitude or ZipCode; the remaining 19 arguments keep the IBC relative
    ''' order.
    ''' </summary>
    Private Function GetASCE716(ByVal Name As String, ByRef nDir() As Boolean, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef CtType As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef R As Double, ByRef Omega As Double, ByRef Cd As Double, ByRef I As Double, ByRef Ss As Double, ByRef S1 As Double, ByRef Tl As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double) As Integer Implements cAutoSeismic.GetASCE716
        ' All five thresholds are 1.026. The inner getter runs only when CheckVersionMethod
        ' returns False. For example, a False result forwards the call and returns whatever the
        ' inner object returns, say 0; a True result returns -99.
        If Not CheckVersionMethod(1.026, 1.026, 1.026, 1.026, 1.026) Then
            ' nDir is passed ByRef, so the inner call may replace the array itself, not just set
            ' its elements, and the caller then holds the new array.
            Return ObjInner.GetASCE716(Name, nDir, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, Ss, S1, Tl, SiteClass, Fa, Fv)
        Else
            ' On this path no ByRef argument is written, so nDir, Eccen and every other output
            ' keep the values the caller had before the call. A caller that ignores the -99 and
            ' reads them sees its own stale data.
            Return -99
        End If
    End Function
    ''' <summary>
    ''' Mixes a ByRef array with ByVal scalars. The inner setter may replace the nDir reference, and
    ''' because arrays are reference types it may also change the caller's elements even without
    ''' ByRef.
    ''' </summary>
    Private Function SetASCE716(ByVal Name As String, ByRef nDir() As Boolean, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal CtType As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal R As Double, ByVal Omega As Double, ByVal Cd As Double, ByVal I As Double, ByVal Ss As Double, ByVal S1 As Double, ByVal Tl As Double, ByVal SiteClass As Integer, ByVal Fa As Double, ByVal Fv As Double) As Integer Implements cAutoSeismic.SetASCE716
        ' Uses the same 1.026 thresholds as GetASCE716, so the getter and the setter forward or
        ' refuse together. Changing one set of numbers without the other would let this wrapper
        ' write settings it then refuses to read back, or the reverse.
        If Not CheckVersionMethod(1.026, 1.026, 1.026, 1.026, 1.026) Then
            Return ObjInner.SetASCE716(Name, nDir, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, Ss, S1, Tl, SiteClass, Fa, Fv)
        Else
            ' Returned without invoking the inner setter, so the named case is left as it was.
            Return -99
        End If
    End Function
    ''' <summary>
    ''' Has exactly the same 19 parameters as GetASCE716. Only the gate thresholds and the inner
    ''' member that receives the call differ.
    ''' </summary>
    Private Function GetASCE716_1(ByVal Name As String, ByRef nDir() As Boolean, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef CtType As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef R As Double, ByRef Omega As Double, ByRef Cd As Double, ByRef I As Double, ByRef Ss As Double, ByRef S1 As Double, ByRef Tl As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double) As Integer Implements cAutoSeismic.GetASCE716_1
        ' Thresholds are 1.031 in all five positions, not the 1.026 of GetASCE716, so the two
        ' getters are gated separately and can give different outcomes for the same wrapper.
        If Not CheckVersionMethod(1.031, 1.031, 1.031, 1.031, 1.031) Then
            Return ObjInner.GetASCE716_1(Name, nDir, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, Ss, S1, Tl, SiteClass, Fa, Fv)
        Else
            ' As in GetASCE716, the outputs are left untouched when this value is returned.
            Return -99
        End If
    End Function
    ''' <summary>
    ''' Mirrors SetASCE716, including the ByRef nDir. Its gate must stay equal to GetASCE716_1's
    ''' 1.031 thresholds for the pair to behave together.
    ''' </summary>
    Private Function SetASCE716_1(ByVal Name As String, ByRef nDir() As Boolean, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal CtType As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal R As Double, ByVal Omega As Double, ByVal Cd As Double, ByVal I As Double, ByVal Ss As Double, ByVal S1 As Double, ByVal Tl As Double, ByVal SiteClass As Integer, ByVal Fa As Double, ByVal Fv As Double) As Integer Implements cAutoSeismic.SetASCE716_1
        If Not CheckVersionMethod(1.031, 1.031, 1.031, 1.031, 1.031) Then
            ' Arguments go on in the same 19-place order as SetASCE716; only the target member
            ' differs.
            Return ObjInner.SetASCE716_1(Name, nDir, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, Ss, S1, Tl, SiteClass, Fa, Fv)
        Else
            Return -99
        End If
    End Function
    ''' <summary>
    ''' Takes Ct as a Double coefficient, not the Integer CtType of the IBC getters. The four AS2007
    ''' values after BottomZ are Doubles except AS2007SiteClass, which is an Integer.
    ''' </summary>
    Private Function GetAS11702007(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef AS2007SiteClass As Integer, ByRef AS2007Kp As Double, ByRef AS2007Z As Double, ByRef AS2007Sp As Double, ByRef AS2007Mu As Double) As Integer Implements cAutoSeismic.GetAS11702007
        ' The order here must match SetAS11702007 so that a get-then-set round trip lines up value
        ' for value.
        Return ObjInner.GetAS11702007(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, AS2007SiteClass, AS2007Kp, AS2007Z, AS2007Sp, AS2007Mu)
    End Function
    ''' <summary>
    ''' The first nine parameters, Name through BottomZ, have the same layout as GetAS11702007, with
    ''' Ct as a Double. Only the four BOCA96 Doubles follow.
    ''' </summary>
    Private Function GetBOCA96(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef BOCA96Aa As Double, ByRef BOCA96Av As Double, ByRef BOCA96S As Double, ByRef BOCA96R As Double) As Integer Implements cAutoSeismic.GetBOCA96
        Return ObjInner.GetBOCA96(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, BOCA96Aa, BOCA96Av, BOCA96S, BOCA96R)
    End Function
    ''' <summary>
    ''' Has no Ct parameter: UserT follows PeriodFlag directly. JGJ32002SI is the only Integer among
    ''' the trailing values, and EnhancementFactor sits last after the JGJ32002 group.
    ''' </summary>
    Private Function GetChinese2002(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef JGJ32002AlphaMax As Double, ByRef JGJ32002SI As Integer, ByRef JGJ32002DampRatio As Double, ByRef JGJ32002Tg As Double, ByRef JGJ32002PTDF As Double, ByRef EnhancementFactor As Double) As Integer Implements cAutoSeismic.GetChinese2002
        Return ObjInner.GetChinese2002(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, JGJ32002AlphaMax, JGJ32002SI, JGJ32002DampRatio, JGJ32002Tg, JGJ32002PTDF, EnhancementFactor)
    End Function
    ''' <summary>
    ''' Identical parameter list to GetChinese2002, including the JGJ32002 prefixes. The two differ
    ''' only in which inner member receives the call.
    ''' </summary>
    Private Function GetChinese2010(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef JGJ32002AlphaMax As Double, ByRef JGJ32002SI As Integer, ByRef JGJ32002DampRatio As Double, ByRef JGJ32002Tg As Double, ByRef JGJ32002PTDF As Double, ByRef EnhancementFactor As Double) As Integer Implements cAutoSeismic.GetChinese2010
        Return ObjInner.GetChinese2010(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, JGJ32002AlphaMax, JGJ32002SI, JGJ32002DampRatio, JGJ32002Tg, JGJ32002PTDF, EnhancementFactor)
    End Function
    ''' <summary>
    ''' Returns several diaphragms at once through Num and two parallel ByRef arrays. The inner call
    ''' can hand back new arrays, so arrays the caller allocated beforehand may not be the ones it
    ''' holds afterwards.
    ''' </summary>
    Private Function GetDiaphragmEccentricityOverride(ByVal Name As String, ByRef Num As Integer, ByRef Diaph() As String, ByRef Eccen() As Double) As Integer Implements cAutoSeismic.GetDiaphragmEccentricityOverride
        Return ObjInner.GetDiaphragmEccentricityOverride(Name, Num, Diaph, Eccen)
    End Function
    ''' <summary>
    ''' Places GroundType before SpectrumType. The _1 variant below has Country first and then
    ''' SpectrumType before GroundType, so calls moved between the two need those Integers
    ''' reordered.
    ''' </summary>
    Private Function GetEurocode82004(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef EURO2004GroundType As Integer, ByRef EURO2004SpectrumType As Integer, ByRef EURO2004Ag As Double, ByRef EURO2004Beta As Double, ByRef EURO2004Q As Double, ByRef EURO2004Lambda As Double) As Integer Implements cAutoSeismic.GetEurocode82004
        Return ObjInner.GetEurocode82004(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, EURO2004GroundType, EURO2004SpectrumType, EURO2004Ag, EURO2004Beta, EURO2004Q, EURO2004Lambda)
    End Function
    ''' <summary>
    ''' Adds Country, S, Tb, Tc and Td to the base form, for 20 arguments in all. Most of them are
    ''' Doubles, so a misplaced argument compiles and silently shifts values.
    ''' </summary>
    Private Function GetEurocode82004_1(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef EURO2004Country As Integer, ByRef EURO2004SpectrumType As Integer, ByRef EURO2004GroundType As Integer, ByRef EURO2004Ag As Double, ByRef EURO2004S As Double, ByRef EURO2004Tb As Double, ByRef EURO2004Tc As Double, ByRef EURO2004Td As Double, ByRef EURO2004Beta As Double, ByRef EURO2004Q As Double, ByRef EURO2004Lambda As Double) As Integer Implements cAutoSeismic.GetEurocode82004_1
        Return ObjInner.GetEurocode82004_1(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, EURO2004Country, EURO2004SpectrumType, EURO2004GroundType, EURO2004Ag, EURO2004S, EURO2004Tb, EURO2004Tc, EURO2004Td, EURO2004Beta, EURO2004Q, EURO2004Lambda)
    End Function
    ''' <summary>
    ''' Puts R, Omega and Cd at the end after Fv, whereas the IBC2006 family places them right after
    ''' BottomZ. Sg, SeismicCoeffFlag and Site are Integers.
    ''' </summary>
    Private Function GetIBC2003(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Sg As Integer, ByRef SeismicCoeffFlag As Integer, ByRef Site As Integer, ByRef Ss As Double, ByRef S1 As Double, ByRef Fa As Double, ByRef Fv As Double, ByRef R As Double, ByRef Omega As Double, ByRef Cd As Double) As Integer Implements cAutoSeismic.GetIBC2003
        Return ObjInner.GetIBC2003(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, Sg, SeismicCoeffFlag, Site, Ss, S1, Fa, Fv, R, Omega, Cd)
    End Function
    ''' <summary>
    ''' INZFlag and INS are Integers; INZ, INI and INR are Doubles. All five follow the common
    ''' Name-to-BottomZ prefix with Ct as a Double.
    ''' </summary>
    Private Function GetIS1893_2002(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef INZFlag As Integer, ByRef INZ As Double, ByRef INS As Integer, ByRef INI As Double, ByRef INR As Double) As Integer Implements cAutoSeismic.GetIS1893_2002
        Return ObjInner.GetIS1893_2002(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, INZFlag, INZ, INS, INI, INR)
    End Function
    ''' <summary>
    ''' CtType comes before PeriodFlag, both in this signature and in the forwarded call, so the two
    ''' stay consistent with each other. The call has 21 arguments.
    ''' </summary>
    Private Function GetNBCC2005(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef CtType As Integer, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef PGA As Double, ByRef S02 As Double, ByRef S05 As Double, ByRef S1 As Double, ByRef S2 As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double, ByRef I As Double, ByRef Mv As Double, ByRef Rd As Double, ByRef Ro As Double) As Integer Implements cAutoSeismic.GetNBCC2005
        Return ObjInner.GetNBCC2005(Name, DirFlag, Eccen, CtType, PeriodFlag, UserT, UserZ, TopZ, BottomZ, PGA, S02, S05, S1, S2, SiteClass, Fa, Fv, I, Mv, Rd, Ro)
    End Function
    ''' <summary>
    ''' Same as GetNBCC2005 with one more spectral Double, S4, inserted between S2 and SiteClass.
    ''' Every later argument therefore sits one place further along.
    ''' </summary>
    Private Function GetNBCC2010(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef CtType As Integer, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef PGA As Double, ByRef S02 As Double, ByRef S05 As Double, ByRef S1 As Double, ByRef S2 As Double, ByRef S4 As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double, ByRef I As Double, ByRef Mv As Double, ByRef Rd As Double, ByRef Ro As Double) As Integer Implements cAutoSeismic.GetNBCC2010
        Return ObjInner.GetNBCC2010(Name, DirFlag, Eccen, CtType, PeriodFlag, UserT, UserZ, TopZ, BottomZ, PGA, S02, S05, S1, S2, S4, SiteClass, Fa, Fv, I, Mv, Rd, Ro)
    End Function
    ''' <summary>
    ''' Uses S5 and S10 where GetNBCC2010 has S4, and six factors F02 to F10 in place of Fa and Fv,
    ''' for 27 arguments. Nearly all are Doubles, so a slip in order compiles and quietly swaps
    ''' values.
    ''' </summary>
    Private Function GetNBCC2015(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef CtType As Integer, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef PGA As Double, ByRef S02 As Double, ByRef S05 As Double, ByRef S1 As Double, ByRef S2 As Double, ByRef S5 As Double, ByRef S10 As Double, ByRef SiteClass As Integer, ByRef F02 As Double, ByRef F05 As Double, ByRef F1 As Double, ByRef F2 As Double, ByRef F5 As Double, ByRef F10 As Double, ByRef I As Double, ByRef Mv As Double, ByRef Rd As Double, ByRef Ro As Double) As Integer Implements cAutoSeismic.GetNBCC2015
        Return ObjInner.GetNBCC2015(Name, DirFlag, Eccen, CtType, PeriodFlag, UserT, UserZ, TopZ, BottomZ, PGA, S02, S05, S1, S2, S5, S10, SiteClass, F02, F05, F1, F2, F5, F10, I, Mv, Rd, Ro)
    End Function
    ''' <summary>
    ''' PFlag and Ds sit between Eccen and PeriodFlag, a layout no other getter here uses. Za and Zv
    ''' are Integers, while Zvr is a Double.
    ''' </summary>
    Private Function GetNBCC95(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PFlag As Integer, ByRef Ds As Double, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Za As Integer, ByRef Zv As Integer, ByRef ZvFlag As Integer, ByRef Zvr As Double, ByRef I As Double, ByRef F As Double, ByRef R As Double) As Integer Implements cAutoSeismic.GetNBCC95
        Return ObjInner.GetNBCC95(Name, DirFlag, Eccen, PFlag, Ds, PeriodFlag, UserT, UserZ, TopZ, BottomZ, Za, Zv, ZvFlag, Zvr, I, F, R)
    End Function
    ''' <summary>
    ''' Every NEHRP97-prefixed value follows BottomZ. Sg, SeismicCoeffFlag and Site are Integers and
    ''' the rest are Doubles, matching the IBC2003 getter without Omega and Cd.
    ''' </summary>
    Private Function GetNEHRP97(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef NEHRP97Sg As Integer, ByRef NEHRP97SeismicCoeffFlag As Integer, ByRef NEHRP97Site As Integer, ByRef NEHRP97Ss As Double, ByRef NEHRP97S1 As Double, ByRef NEHRP97Fa As Double, ByRef NEHRP97Fv As Double, ByRef NEHRP97R As Double) As Integer Implements cAutoSeismic.GetNEHRP97
        Return ObjInner.GetNEHRP97(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, NEHRP97Sg, NEHRP97SeismicCoeffFlag, NEHRP97Site, NEHRP97Ss, NEHRP97S1, NEHRP97Fa, NEHRP97Fv, NEHRP97R)
    End Function
    ''' <summary>
    ''' Has C1Type in the slot other getters use for Ct or CtType, and takes 26 arguments, the most
    ''' in the NTC pair.
    ''' </summary>
    Private Function GetNTC2008(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef C1Type As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef ParamsOption As Integer, ByRef Latitude As Double, ByRef Longitude As Double, ByRef Island As Integer, ByRef LimitState As Integer, ByRef UsageClass As Integer, ByRef NomLife As Double, ByRef PeakAccel As Double, ByRef F0 As Double, ByRef Tc As Double, ByRef SpecType As Integer, ByRef SoilType As Integer, ByRef Topography As Integer, ByRef hRatio As Double, ByRef Damping As Double, ByRef q As Double, ByRef lambda As Double) As Integer Implements cAutoSeismic.GetNTC2008
        Return ObjInner.GetNTC2008(Name, DirFlag, Eccen, PeriodFlag, C1Type, UserT, UserZ, TopZ, BottomZ, ParamsOption, Latitude, Longitude, Island, LimitState, UsageClass, NomLife, PeakAccel, F0, Tc, SpecType, SoilType, Topography, hRatio, Damping, q, lambda)
    End Function
    ''' <summary>
    ''' Drops C1Type, so every argument after PeriodFlag sits one place earlier than in GetNTC2008.
    ''' The two calls cannot share an argument list.
    ''' </summary>
    Private Function GetNTC2018(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef ParamsOption As Integer, ByRef Latitude As Double, ByRef Longitude As Double, ByRef Island As Integer, ByRef LimitState As Integer, ByRef UsageClass As Integer, ByRef NomLife As Double, ByRef PeakAccel As Double, ByRef F0 As Double, ByRef Tc As Double, ByRef SpecType As Integer, ByRef SoilType As Integer, ByRef Topography As Integer, ByRef hRatio As Double, ByRef Damping As Double, ByRef q As Double, ByRef lambda As Double) As Integer Implements cAutoSeismic.GetNTC2018
        Return ObjInner.GetNTC2018(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, ParamsOption, Latitude, Longitude, Island, LimitState, UsageClass, NomLife, PeakAccel, F0, Tc, SpecType, SoilType, Topography, hRatio, Damping, q, lambda)
    End Function
    ''' <summary>
    ''' The base NZS form, with 14 arguments and no Ct. The NZS2004 values follow BottomZ, with
    ''' SiteClass as the only Integer among them.
    ''' </summary>
    Private Function GetNZS11702004(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef NZS2004SiteClass As Integer, ByRef NZS2004Z As Double, ByRef NZS2004R As Double, ByRef NZS2004Dist As Double, ByRef NZS2004Sp As Double, ByRef NZS2004Mu As Double) As Integer Implements cAutoSeismic.GetNZS11702004
        Return ObjInner.GetNZS11702004(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, NZS2004SiteClass, NZS2004Z, NZS2004R, NZS2004Dist, NZS2004Sp, NZS2004Mu)
    End Function
    ''' <summary>
    ''' Appends NZS2004ConsiderTSite, a Boolean, and NZS2004TSite, a Double, to the base form. The
    ''' first 14 positions are unchanged.
    ''' </summary>
    Private Function GetNZS11702004_1(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef NZS2004SiteClass As Integer, ByRef NZS2004Z As Double, ByRef NZS2004R As Double, ByRef NZS2004Dist As Double, ByRef NZS2004Sp As Double, ByRef NZS2004Mu As Double, ByRef NZS2004ConsiderTSite As Boolean, ByRef NZS2004TSite As Double) As Integer Implements cAutoSeismic.GetNZS11702004_1
        Return ObjInner.GetNZS11702004_1(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, NZS2004SiteClass, NZS2004Z, NZS2004R, NZS2004Dist, NZS2004Sp, NZS2004Mu, NZS2004ConsiderTSite, NZS2004TSite)
    End Function
    ''' <summary>
    ''' Appends NZS2004ConsiderSingleStory to the _1 form. It is the only NZS getter that is
    ''' version-gated.
    ''' </summary>
    Private Function GetNZS11702004_2(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef NZS2004SiteClass As Integer, ByRef NZS2004Z As Double, ByRef NZS2004R As Double, ByRef NZS2004Dist As Double, ByRef NZS2004Sp As Double, ByRef NZS2004Mu As Double, ByRef NZS2004ConsiderTSite As Boolean, ByRef NZS2004TSite As Double, ByRef NZS2004ConsiderSingleStory As Boolean) As Integer Implements cAutoSeismic.GetNZS11702004_2
        ' The first three thresholds are 1.006 and the last two are 0, unlike the ASCE gates where
        ' all five are equal. SetNZS11702004_2 uses the same five values, and the pair stays
        ' aligned only while they match.
        If Not CheckVersionMethod(1.006, 1.006, 1.006, 0, 0) Then
            Return ObjInner.GetNZS11702004_2(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, NZS2004SiteClass, NZS2004Z, NZS2004R, NZS2004Dist, NZS2004Sp, NZS2004Mu, NZS2004ConsiderTSite, NZS2004TSite, NZS2004ConsiderSingleStory)
        Else
            ' No output is written on this path, including the two TSite values and the
            ' single-story flag.
            Return -99
        End If
    End Function
    ''' <summary>
    ''' UBC94ZFlag is an Integer ahead of the Doubles UBC94Z, UBC94S, UBC94I and UBC94Rw. SetUBC94
    ''' takes them in the same order.
    ''' </summary>
    Private Function GetUBC94(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef UBC94ZFlag As Integer, ByRef UBC94Z As Double, ByRef UBC94S As Double, ByRef UBC94I As Double, ByRef UBC94Rw As Double) As Integer Implements cAutoSeismic.GetUBC94
        Return ObjInner.GetUBC94(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, UBC94ZFlag, UBC94Z, UBC94S, UBC94I, UBC94Rw)
    End Function
    ''' <summary>
    ''' Takes 21 arguments. SoilProfileType, NearSourceFlag and SourceType are Integers interleaved
    ''' with Doubles, so their positions matter as much as their types.
    ''' </summary>
    Private Function GetUBC97(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef Ct As Double, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef UBC97SeismicCoeffFlag As Integer, ByRef UBC97SoilProfileType As Integer, ByRef UBC97Z As Double, ByRef UBC97Ca As Double, ByRef UBC97Cv As Double, ByRef UBC97NearSourceFlag As Integer, ByRef UBC97SourceType As Integer, ByRef UBC97Dist As Double, ByRef UBC97Na As Double, ByRef UBC97Nv As Double, ByRef UBC97I As Double, ByRef UBC97R As Double) As Integer Implements cAutoSeismic.GetUBC97
        Return ObjInner.GetUBC97(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, UBC97SeismicCoeffFlag, UBC97SoilProfileType, UBC97Z, UBC97Ca, UBC97Cv, UBC97NearSourceFlag, UBC97SourceType, UBC97Dist, UBC97Na, UBC97Nv, UBC97I, UBC97R)
    End Function
    ''' <summary>
    ''' Has no PeriodFlag, Ct or UserT, so UserZ follows Eccen directly. Code written for the other
    ''' UBC97 getter cannot be reused by position.
    ''' </summary>
    Private Function GetUBC97Iso(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef UBC97IsoSeismicCoeffFlag As Integer, ByRef UBC97IsoSoilProfileType As Integer, ByRef UBC97IsoZ As Double, ByRef UBC97IsoCv As Double, ByRef UBC97IsoNearSourceFlag As Integer, ByRef UBC97IsoSourceType As Integer, ByRef UBC97IsoDist As Double, ByRef UBC97IsoNv As Double, ByRef UBC97IsoRi As Double, ByRef UBC97IsoBd As Double, ByRef UBC97IsoKDmax As Double, ByRef UBC97IsoKDmin As Double) As Integer Implements cAutoSeismic.GetUBC97Iso
        Return ObjInner.GetUBC97Iso(Name, DirFlag, Eccen, UserZ, TopZ, BottomZ, UBC97IsoSeismicCoeffFlag, UBC97IsoSoilProfileType, UBC97IsoZ, UBC97IsoCv, UBC97IsoNearSourceFlag, UBC97IsoSourceType, UBC97IsoDist, UBC97IsoNv, UBC97IsoRi, UBC97IsoBd, UBC97IsoKDmax, UBC97IsoKDmin)
    End Function
    ''' <summary>
    ''' The shortest coefficient getter. It uses the same period-free layout as GetUBC97Iso, with
    ''' only C and K after BottomZ.
    ''' </summary>
    Private Function GetUserCoefficient(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef C As Double, ByRef K As Double) As Integer Implements cAutoSeismic.GetUserCoefficient
        Return ObjInner.GetUserCoefficient(Name, DirFlag, Eccen, UserZ, TopZ, BottomZ, C, K)
    End Function
    ''' <summary>
    ''' MyType takes the place DirFlag has elsewhere. Num and six parallel ByRef arrays return the
    ''' per-diaphragm forces, moments and points, and the inner call may replace any of those
    ''' arrays.
    ''' </summary>
    Private Function GetUserLoad(ByVal Name As String, ByRef MyType As Integer, ByRef Eccen As Double, ByRef Num As Integer, ByRef Diaph() As String, ByRef FX() As Double, ByRef FY() As Double, ByRef MZ() As Double, ByRef X() As Double, ByRef Y() As Double) As Integer Implements cAutoSeismic.GetUserLoad
        Return ObjInner.GetUserLoad(Name, MyType, Eccen, Num, Diaph, FX, FY, MZ, X, Y)
    End Function
    ''' <summary>
    ''' Takes the same 14 values, in the same order, that GetAS11702007 returns, all ByVal.
    ''' </summary>
    Private Function SetAS11702007(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal Ct As Double, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal AS2007SiteClass As Integer, ByVal AS2007Kp As Double, ByVal AS2007Z As Double, ByVal AS2007Sp As Double, ByVal AS2007Mu As Double) As Integer Implements cAutoSeismic.SetAS11702007
        Return ObjInner.SetAS11702007(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, AS2007SiteClass, AS2007Kp, AS2007Z, AS2007Sp, AS2007Mu)
    End Function
    ''' <summary>
    ''' Takes its 13 arguments in the same positions as GetBOCA96.
    ''' </summary>
    Private Function SetBOCA96(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal Ct As Double, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal BOCA96Aa As Double, ByVal BOCA96Av As Double, ByVal BOCA96S As Double, ByVal BOCA96R As Double) As Integer Implements cAutoSeismic.SetBOCA96
        Return ObjInner.SetBOCA96(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, BOCA96Aa, BOCA96Av, BOCA96S, BOCA96R)
    End Function
    ''' <summary>
    ''' Spells JGJ32002Si with a lower-case i where the getter has SI. Visual Basic identifiers are
    ''' case-insensitive and arguments are positional, so this has no effect.
    ''' </summary>
    Private Function SetChinese2002(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal JGJ32002AlphaMax As Double, ByVal JGJ32002Si As Integer, ByVal JGJ32002DampRatio As Double, ByVal JGJ32002Tg As Double, ByVal JGJ32002PTDF As Double, ByVal EnhancementFactor As Double) As Integer Implements cAutoSeismic.SetChinese2002
        Return ObjInner.SetChinese2002(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, JGJ32002AlphaMax, JGJ32002Si, JGJ32002DampRatio, JGJ32002Tg, JGJ32002PTDF, EnhancementFactor)
    End Function
    ''' <summary>
    ''' Same list as SetChinese2002; only the inner target differs.
    ''' </summary>
    Private Function SetChinese2010(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal JGJ32002AlphaMax As Double, ByVal JGJ32002Si As Integer, ByVal JGJ32002DampRatio As Double, ByVal JGJ32002Tg As Double, ByVal JGJ32002PTDF As Double, ByVal EnhancementFactor As Double) As Integer Implements cAutoSeismic.SetChinese2010
        Return ObjInner.SetChinese2010(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, JGJ32002AlphaMax, JGJ32002Si, JGJ32002DampRatio, JGJ32002Tg, JGJ32002PTDF, EnhancementFactor)
    End Function
    ''' <summary>
    ''' Sets one diaphragm per call, unlike the getter, which returns arrays. Delete defaults to
    ''' False and is always forwarded as an explicit value, so the inner member never relies on a
    ''' default of its own.
    ''' </summary>
    Private Function SetDiaphragmEccentricityOverride(ByVal Name As String, ByVal Diaph As String, ByVal Eccen As Double, Optional ByVal Delete As Boolean = False) As Integer Implements cAutoSeismic.SetDiaphragmEccentricityOverride
        Return ObjInner.SetDiaphragmEccentricityOverride(Name, Diaph, Eccen, Delete)
    End Function
    ''' <summary>
    ''' Keeps the GroundType-then-SpectrumType order of GetEurocode82004.
    ''' </summary>
    Private Function SetEurocode82004(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal Ct As Double, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal EURO2004GroundType As Integer, ByVal EURO2004SpectrumType As Integer, ByVal EURO2004Ag As Double, ByVal EURO2004Beta As Double, ByVal EURO2004Q As Double, ByVal EURO2004Lambda As Double) As Integer Implements cAutoSeismic.SetEurocode82004
        Return ObjInner.SetEurocode82004(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, EURO2004GroundType, EURO2004SpectrumType, EURO2004Ag, EURO2004Beta, EURO2004Q, EURO2004Lambda)
    End Function
    ''' <summary>
    ''' Matches GetEurocode82004_1 position for position, with Country, SpectrumType and GroundType
    ''' in that order.
    ''' </summary>
    Private Function SetEurocode82004_1(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal Ct As Double, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal EURO2004Country As Integer, ByVal EURO2004SpectrumType As Integer, ByVal EURO2004GroundType As Integer, ByVal EURO2004Ag As Double, ByVal EURO2004S As Double, ByVal EURO2004Tb As Double, ByVal EURO2004Tc As Double, ByVal EURO2004Td As Double, ByVal EURO2004Beta As Double, ByVal EURO2004Q As Double, ByVal EURO2004Lambda As Double) As Integer Implements cAutoSeismic.SetEurocode82004_1
        Return ObjInner.SetEurocode82004_1(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, EURO2004Country, EURO2004SpectrumType, EURO2004GroundType, EURO2004Ag, EURO2004S, EURO2004Tb, EURO2004Tc, EURO2004Td, EURO2004Beta, EURO2004Q, EURO2004Lambda)
    End Function
    ''' <summary>
    ''' R, Omega and Cd are again last, as in GetIBC2003.
    ''' </summary>
    Private Function SetIBC2003(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal Ct As Double, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Sg As Integer, ByVal SeismicCoeffFlag As Integer, ByVal Site As Integer, ByVal Ss As Double, ByVal S1 As Double, ByVal Fa As Double, ByVal Fv As Double, ByVal R As Double, ByVal Omega As Double, ByVal Cd As Double) As Integer Implements cAutoSeismic.SetIBC2003
        Return ObjInner.SetIBC2003(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, Sg, SeismicCoeffFlag, Site, Ss, S1, Fa, Fv, R, Omega, Cd)
    End Function
    ''' <summary>
    ''' Integer and Double positions are the same as in GetIS1893_2002.
    ''' </summary>
    Private Function SetIS1893_2002(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal Ct As Double, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal INZFlag As Integer, ByVal INZ As Double, ByVal INS As Integer, ByVal INI As Double, ByVal INR As Double) As Integer Implements cAutoSeismic.SetIS1893_2002
        Return ObjInner.SetIS1893_2002(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, INZFlag, INZ, INS, INI, INR)
    End Function
    ''' <summary>
    ''' CtType comes before PeriodFlag, as in GetNBCC2005.
    ''' </summary>
    Private Function SetNBCC2005(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal CtType As Integer, ByVal PeriodFlag As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal PGA As Double, ByVal S02 As Double, ByVal S05 As Double, ByVal S1 As Double, ByVal S2 As Double, ByVal SiteClass As Integer, ByVal Fa As Double, ByVal Fv As Double, ByVal I As Double, ByVal Mv As Double, ByVal Rd As Double, ByVal Ro As Double) As Integer Implements cAutoSeismic.SetNBCC2005
        Return ObjInner.SetNBCC2005(Name, DirFlag, Eccen, CtType, PeriodFlag, UserT, UserZ, TopZ, BottomZ, PGA, S02, S05, S1, S2, SiteClass, Fa, Fv, I, Mv, Rd, Ro)
    End Function
    ''' <summary>
    ''' S4 sits between S2 and SiteClass, as in the getter.
    ''' </summary>
    Private Function SetNBCC2010(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal CtType As Integer, ByVal PeriodFlag As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal PGA As Double, ByVal S02 As Double, ByVal S05 As Double, ByVal S1 As Double, ByVal S2 As Double, ByVal S4 As Double, ByVal SiteClass As Integer, ByVal Fa As Double, ByVal Fv As Double, ByVal I As Double, ByVal Mv As Double, ByVal Rd As Double, ByVal Ro As Double) As Integer Implements cAutoSeismic.SetNBCC2010
        Return ObjInner.SetNBCC2010(Name, DirFlag, Eccen, CtType, PeriodFlag, UserT, UserZ, TopZ, BottomZ, PGA, S02, S05, S1, S2, S4, SiteClass, Fa, Fv, I, Mv, Rd, Ro)
    End Function
    ''' <summary>
    ''' Takes the 27 values in the exact order GetNBCC2015 returns them.
    ''' </summary>
    Private Function SetNBCC2015(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal CtType As Integer, ByVal PeriodFlag As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal PGA As Double, ByVal S02 As Double, ByVal S05 As Double, ByVal S1 As Double, ByVal S2 As Double, ByVal S5 As Double, ByVal S10 As Double, ByVal SiteClass As Integer, ByVal F02 As Double, ByVal F05 As Double, ByVal F1 As Double, ByVal F2 As Double, ByVal F5 As Double, ByVal F10 As Double, ByVal I As Double, ByVal Mv As Double, ByVal Rd As Double, ByVal Ro As Double) As Integer Implements cAutoSeismic.SetNBCC2015
        Return ObjInner.SetNBCC2015(Name, DirFlag, Eccen, CtType, PeriodFlag, UserT, UserZ, TopZ, BottomZ, PGA, S02, S05, S1, S2, S5, S10, SiteClass, F02, F05, F1, F2, F5, F10, I, Mv, Rd, Ro)
    End Function
    ''' <summary>
    ''' PFlag and Ds come before PeriodFlag, as in GetNBCC95.
    ''' </summary>
    Private Function SetNBCC95(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PFlag As Integer, ByVal Ds As Double, ByVal PeriodFlag As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Za As Integer, ByVal Zv As Integer, ByVal ZvFlag As Integer, ByVal Zvr As Double, ByVal I As Double, ByVal F As Double, ByVal R As Double) As Integer Implements cAutoSeismic.SetNBCC95
        Return ObjInner.SetNBCC95(Name, DirFlag, Eccen, PFlag, Ds, PeriodFlag, UserT, UserZ, TopZ, BottomZ, Za, Zv, ZvFlag, Zvr, I, F, R)
    End Function
    ''' <summary>
    ''' Same order as GetNEHRP97.
    ''' </summary>
    Private Function SetNEHRP97(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal Ct As Double, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal NEHRP97Sg As Integer, ByVal NEHRP97SeismicCoeffFlag As Integer, ByVal NEHRP97Site As Integer, ByVal NEHRP97Ss As Double, ByVal NEHRP97S1 As Double, ByVal NEHRP97Fa As Double, ByVal NEHRP97Fv As Double, ByVal NEHRP97R As Double) As Integer Implements cAutoSeismic.SetNEHRP97
        Return ObjInner.SetNEHRP97(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, NEHRP97Sg, NEHRP97SeismicCoeffFlag, NEHRP97Site, NEHRP97Ss, NEHRP97S1, NEHRP97Fa, NEHRP97Fv, NEHRP97R)
    End Function
    ''' <summary>
    ''' Takes only Name and forwards it. Whatever clearing the inner setter does is not visible
    ''' here.
    ''' </summary>
    Private Function SetNone(ByVal Name As String) As Integer Implements cAutoSeismic.SetNone
        Return ObjInner.SetNone(Name)
    End Function
    ''' <summary>
    ''' Names the period value Tcs where the getter has Tc. Arguments are positional, so the value
    ''' still lands in the same slot.
    ''' </summary>
    Private Function SetNTC2008(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal C1Type As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal ParamsOption As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Island As Integer, ByVal LimitState As Integer, ByVal UsageClass As Integer, ByVal NomLife As Double, ByVal PeakAccel As Double, ByVal F0 As Double, ByVal Tcs As Double, ByVal SpecType As Integer, ByVal SoilType As Integer, ByVal Topography As Integer, ByVal hRatio As Double, ByVal Damping As Double, ByVal q As Double, ByVal lambda As Double) As Integer Implements cAutoSeismic.SetNTC2008
        Return ObjInner.SetNTC2008(Name, DirFlag, Eccen, PeriodFlag, C1Type, UserT, UserZ, TopZ, BottomZ, ParamsOption, Latitude, Longitude, Island, LimitState, UsageClass, NomLife, PeakAccel, F0, Tcs, SpecType, SoilType, Topography, hRatio, Damping, q, lambda)
    End Function
    ''' <summary>
    ''' Has no C1Type, like GetNTC2018, and also uses Tcs as the name in that slot.
    ''' </summary>
    Private Function SetNTC2018(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal ParamsOption As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal Island As Integer, ByVal LimitState As Integer, ByVal UsageClass As Integer, ByVal NomLife As Double, ByVal PeakAccel As Double, ByVal F0 As Double, ByVal Tcs As Double, ByVal SpecType As Integer, ByVal SoilType As Integer, ByVal Topography As Integer, ByVal hRatio As Double, ByVal Damping As Double, ByVal q As Double, ByVal lambda As Double) As Integer Implements cAutoSeismic.SetNTC2018
        Return ObjInner.SetNTC2018(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, ParamsOption, Latitude, Longitude, Island, LimitState, UsageClass, NomLife, PeakAccel, F0, Tcs, SpecType, SoilType, Topography, hRatio, Damping, q, lambda)
    End Function
    ''' <summary>
    ''' Base NZS setter with 14 ByVal arguments.
    ''' </summary>
    Private Function SetNZS11702004(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal NZS2004SiteClass As Integer, ByVal NZS2004Z As Double, ByVal NZS2004R As Double, ByVal NZS2004Dist As Double, ByVal NZS2004Sp As Double, ByVal NZS2004Mu As Double) As Integer Implements cAutoSeismic.SetNZS11702004
        Return ObjInner.SetNZS11702004(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, NZS2004SiteClass, NZS2004Z, NZS2004R, NZS2004Dist, NZS2004Sp, NZS2004Mu)
    End Function
    ''' <summary>
    ''' Adds the two TSite values to the base form.
    ''' </summary>
    Private Function SetNZS11702004_1(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal NZS2004SiteClass As Integer, ByVal NZS2004Z As Double, ByVal NZS2004R As Double, ByVal NZS2004Dist As Double, ByVal NZS2004Sp As Double, ByVal NZS2004Mu As Double, ByVal NZS2004ConsiderTSite As Boolean, ByVal NZS2004TSite As Double) As Integer Implements cAutoSeismic.SetNZS11702004_1
        Return ObjInner.SetNZS11702004_1(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, NZS2004SiteClass, NZS2004Z, NZS2004R, NZS2004Dist, NZS2004Sp, NZS2004Mu, NZS2004ConsiderTSite, NZS2004TSite)
    End Function
    ''' <summary>
    ''' The only NZS setter that is version-gated.
    ''' </summary>
    Private Function SetNZS11702004_2(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal NZS2004SiteClass As Integer, ByVal NZS2004Z As Double, ByVal NZS2004R As Double, ByVal NZS2004Dist As Double, ByVal NZS2004Sp As Double, ByVal NZS2004Mu As Double, ByVal NZS2004ConsiderTSite As Boolean, ByVal NZS2004TSite As Double, ByVal NZS2004ConsiderSingleStory As Boolean) As Integer Implements cAutoSeismic.SetNZS11702004_2
        ' Uses the same 1.006, 1.006, 1.006, 0, 0 thresholds as GetNZS11702004_2.
        If Not CheckVersionMethod(1.006, 1.006, 1.006, 0, 0) Then
            Return ObjInner.SetNZS11702004_2(Name, DirFlag, Eccen, PeriodFlag, UserT, UserZ, TopZ, BottomZ, NZS2004SiteClass, NZS2004Z, NZS2004R, NZS2004Dist, NZS2004Sp, NZS2004Mu, NZS2004ConsiderTSite, NZS2004TSite, NZS2004ConsiderSingleStory)
        Else
            ' The inner setter is not called, so the named case is left unchanged.
            Return -99
        End If
    End Function
    ''' <summary>
    ''' The last parameter is spelled UBC94RW where the getter has UBC94Rw. Identifiers are
    ''' case-insensitive, so this is the same name.
    ''' </summary>
    Private Function SetUBC94(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal Ct As Double, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal UBC94ZFlag As Integer, ByVal UBC94Z As Double, ByVal UBC94S As Double, ByVal UBC94I As Double, ByVal UBC94RW As Double) As Integer Implements cAutoSeismic.SetUBC94
        Return ObjInner.SetUBC94(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, UBC94ZFlag, UBC94Z, UBC94S, UBC94I, UBC94RW)
    End Function
    ''' <summary>
    ''' Same 21-place order as GetUBC97.
    ''' </summary>
    Private Function SetUBC97(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal Ct As Double, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal UBC97SeismicCoeffFlag As Integer, ByVal UBC97SoilProfileType As Integer, ByVal UBC97Z As Double, ByVal UBC97Ca As Double, ByVal UBC97Cv As Double, ByVal UBC97NearSourceFlag As Integer, ByVal UBC97SourceType As Integer, ByVal UBC97Dist As Double, ByVal UBC97Na As Double, ByVal UBC97Nv As Double, ByVal UBC97I As Double, ByVal UBC97R As Double) As Integer Implements cAutoSeismic.SetUBC97
        Return ObjInner.SetUBC97(Name, DirFlag, Eccen, PeriodFlag, Ct, UserT, UserZ, TopZ, BottomZ, UBC97SeismicCoeffFlag, UBC97SoilProfileType, UBC97Z, UBC97Ca, UBC97Cv, UBC97NearSourceFlag, UBC97SourceType, UBC97Dist, UBC97Na, UBC97Nv, UBC97I, UBC97R)
    End Function
    ''' <summary>
    ''' Same period-free layout as GetUBC97Iso.
    ''' </summary>
    Private Function SetUBC97Iso(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal UBC97IsoSeismicCoeffFlag As Integer, ByVal UBC97IsoSoilProfileType As Integer, ByVal UBC97IsoZ As Double, ByVal UBC97IsoCv As Double, ByVal UBC97IsoNearSourceFlag As Integer, ByVal UBC97IsoSourceType As Integer, ByVal UBC97IsoDist As Double, ByVal UBC97IsoNv As Double, ByVal UBC97IsoRi As Double, ByVal UBC97IsoBd As Double, ByVal UBC97IsoKDmax As Double, ByVal UBC97IsoKDmin As Double) As Integer Implements cAutoSeismic.SetUBC97Iso
        Return ObjInner.SetUBC97Iso(Name, DirFlag, Eccen, UserZ, TopZ, BottomZ, UBC97IsoSeismicCoeffFlag, UBC97IsoSoilProfileType, UBC97IsoZ, UBC97IsoCv, UBC97IsoNearSourceFlag, UBC97IsoSourceType, UBC97IsoDist, UBC97IsoNv, UBC97IsoRi, UBC97IsoBd, UBC97IsoKDmax, UBC97IsoKDmin)
    End Function
    ''' <summary>
    ''' Takes only C and K after the common UserZ, TopZ and BottomZ group.
    ''' </summary>
    Private Function SetUserCoefficient(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal C As Double, ByVal K As Double) As Integer Implements cAutoSeismic.SetUserCoefficient
        Return ObjInner.SetUserCoefficient(Name, DirFlag, Eccen, UserZ, TopZ, BottomZ, C, K)
    End Function
    ''' <summary>
    ''' Eccen defaults to 0.05 and is forwarded explicitly. The call takes no per-diaphragm values;
    ''' those go through SetUserLoadValue, one diaphragm per call.
    ''' </summary>
    Private Function SetUserLoad(ByVal Name As String, ByVal MyType As Integer, Optional ByVal Eccen As Double = 0.05) As Integer Implements cAutoSeismic.SetUserLoad
        Return ObjInner.SetUserLoad(Name, MyType, Eccen)
    End Function
    ''' <summary>
    ''' X and Y default to 0 and are always passed on, so the inner member receives concrete
    ''' coordinates even when the caller omits them.
    ''' </summary>
    Private Function SetUserLoadValue(ByVal Name As String, ByVal Diaph As String, ByVal FX As Double, ByVal FY As Double, ByVal MZ As Double, Optional ByVal X As Double = 0, Optional ByVal Y As Double = 0) As Integer Implements cAutoSeismic.SetUserLoadValue
        Return ObjInner.SetUserLoadValue(Name, Diaph, FX, FY, MZ, X, Y)
    End Function
    ''' <summary>
    ''' Same 23-place layout as GetIBC2006, with IBC2009Option in the option slot.
    ''' </summary>
    Private Function GetIBC2009(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef CtType As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef R As Double, ByRef Omega As Double, ByRef Cd As Double, ByRef I As Double, ByRef IBC2009Option As Integer, ByRef Latitude As Double, ByRef Longitude As Double, ByRef ZipCode As String, ByRef Ss As Double, ByRef S1 As Double, ByRef Tl As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double) As Integer Implements cAutoSeismic.GetIBC2009
        Return ObjInner.GetIBC2009(Name, DirFlag, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, IBC2009Option, Latitude, Longitude, ZipCode, Ss, S1, Tl, SiteClass, Fa, Fv)
    End Function
    ''' <summary>
    ''' Same 23-place layout as GetIBC2006, with IBC2012Option in the option slot.
    ''' </summary>
    Private Function GetIBC2012(ByVal Name As String, ByRef DirFlag As Integer, ByRef Eccen As Double, ByRef PeriodFlag As Integer, ByRef CtType As Integer, ByRef UserT As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef R As Double, ByRef Omega As Double, ByRef Cd As Double, ByRef I As Double, ByRef IBC2012Option As Integer, ByRef Latitude As Double, ByRef Longitude As Double, ByRef ZipCode As String, ByRef Ss As Double, ByRef S1 As Double, ByRef Tl As Double, ByRef SiteClass As Integer, ByRef Fa As Double, ByRef Fv As Double) As Integer Implements cAutoSeismic.GetIBC2012
        Return ObjInner.GetIBC2012(Name, DirFlag, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, IBC2012Option, Latitude, Longitude, ZipCode, Ss, S1, Tl, SiteClass, Fa, Fv)
    End Function
    ''' <summary>
    ''' Mirrors GetIBC2009 position for position.
    ''' </summary>
    Private Function SetIBC2009(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal CtType As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal R As Double, ByVal Omega As Double, ByVal Cd As Double, ByVal I As Double, ByVal IBC2009Option As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal ZipCode As String, ByVal Ss As Double, ByVal S1 As Double, ByVal Tl As Double, ByVal SiteClass As Integer, ByVal Fa As Double, ByVal Fv As Double) As Integer Implements cAutoSeismic.SetIBC2009
        Return ObjInner.SetIBC2009(Name, DirFlag, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, IBC2009Option, Latitude, Longitude, ZipCode, Ss, S1, Tl, SiteClass, Fa, Fv)
    End Function
    ''' <summary>
    ''' Mirrors GetIBC2012 position for position.
    ''' </summary>
    Private Function SetIBC2012(ByVal Name As String, ByVal DirFlag As Integer, ByVal Eccen As Double, ByVal PeriodFlag As Integer, ByVal CtType As Integer, ByVal UserT As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal R As Double, ByVal Omega As Double, ByVal Cd As Double, ByVal I As Double, ByVal IBC2012Option As Integer, ByVal Latitude As Double, ByVal Longitude As Double, ByVal ZipCode As String, ByVal Ss As Double, ByVal S1 As Double, ByVal Tl As Double, ByVal SiteClass As Integer, ByVal Fa As Double, ByVal Fv As Double) As Integer Implements cAutoSeismic.SetIBC2012
        Return ObjInner.SetIBC2012(Name, DirFlag, Eccen, PeriodFlag, CtType, UserT, UserZ, TopZ, BottomZ, R, Omega, Cd, I, IBC2012Option, Latitude, Longitude, ZipCode, Ss, S1, Tl, SiteClass, Fa, Fv)
    End Function
    ''' <summary>
    ''' Inside this constructor, objInner names the parameter, not the base member of the same name,
    ''' because Visual Basic ignores case. Any line added here that means the stored member needs
    ''' Me.ObjInner.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, version As Double)
        ' Hands the inner object and version to the base; the class keeps no other state.
        MyBase.New(objInner, version)
    End Sub
End Class
