Option Strict Off
Option Explicit On

''' <summary>
''' Thin adapter over cFunctionRS. Every member forwards its arguments in the same order to the
''' matching member of ObjInner and returns that Integer result unchanged. No argument is checked,
''' defaulted or converted here. An empty or Nothing Name, or an out-of-range code, gets whatever
''' outcome the inner call gives. The members are Private, so outside code reaches them only through
''' the cFunctionRS interface.
''' </summary>
Friend Class wFunctionRS
    Inherits cWrapper(Of cFunctionRS)
    Implements cFunctionRS

    ''' <summary>
    ''' Arguments go to the inner call by position, not by name. Many neighbours share a type
    ''' (Latitude and Longitude, PeakAccel, F0 and Tcs, SoilType and Topography), so swapping two of
    ''' them still compiles and silently exchanges values. Every parameter after Name is ByRef so
    ''' that values written by the inner call reach the caller. Making one ByVal would drop that
    ''' result with no error.
    ''' </summary>
    Private Function GetNTC2008(ByVal [Name] As String, ByRef [ParamsOption] As Integer, ByRef [Latitude] As Double, ByRef [Longitude] As Double, ByRef [Island] As Integer, ByRef [LimitState] As Integer, ByRef [UsageClass] As Integer, ByRef [NomLife] As Double, ByRef [PeakAccel] As Double, ByRef [F0] As Double, ByRef [Tcs] As Double, ByRef [SpecType] As Integer, ByRef [SoilType] As Integer, ByRef [Topography] As Integer, ByRef [hRatio] As Double, ByRef [Damping] As Double, ByRef [q] As Double) As Integer Implements cFunctionRS.GetNTC2008
        Return ObjInner.GetNTC2008([Name], [ParamsOption], [Latitude], [Longitude], [Island], [LimitState], [UsageClass], [NomLife], [PeakAccel], [F0], [Tcs], [SpecType], [SoilType], [Topography], [hRatio], [Damping], [q])
    End Function
    ''' <summary>
    ''' Takes the same parameter list, in the same order, as GetNTC2008, so one set of variables can
    ''' be read back and written again. If either signature changes, change the other one with it.
    ''' </summary>
    Private Function SetNTC2008(ByVal [Name] As String, ByVal [ParamsOption] As Integer, ByVal [Latitude] As Double, ByVal [Longitude] As Double, ByVal [Island] As Integer, ByVal [LimitState] As Integer, ByVal [UsageClass] As Integer, ByVal [NomLife] As Double, ByVal [PeakAccel] As Double, ByVal [F0] As Double, ByVal [Tcs] As Double, ByVal [SpecType] As Integer, ByVal [SoilType] As Integer, ByVal [Topography] As Integer, ByVal [hRatio] As Double, ByVal [Damping] As Double, ByVal [q] As Double) As Integer Implements cFunctionRS.SetNTC2008
        Return ObjInner.SetNTC2008([Name], [ParamsOption], [Latitude], [Longitude], [Island], [LimitState], [UsageClass], [NomLife], [PeakAccel], [F0], [Tcs], [SpecType], [SoilType], [Topography], [hRatio], [Damping], [q])
    End Function
    ''' <summary>
    ''' Same forwarding rule as GetNTC2008: ByRef carries results back, and argument order must
    ''' match the inner member exactly.
    ''' </summary>
    Private Function GetAS11702007(ByVal [Name] As String, ByRef [AS2007SiteClass] As Integer, ByRef [AS2007Kp] As Double, ByRef [AS2007Z] As Double, ByRef [AS2007Sp] As Double, ByRef [AS2007Mu] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetAS11702007
        Return ObjInner.GetAS11702007([Name], [AS2007SiteClass], [AS2007Kp], [AS2007Z], [AS2007Sp], [AS2007Mu], [DampRatio])
    End Function
    ''' <summary>
    ''' Four Doubles follow Name with no Integer code among them, then DampRatio comes last. All
    ''' five value slots look the same to the compiler, so only their position keeps them apart.
    ''' </summary>
    Private Function GetBOCA96(ByVal [Name] As String, ByRef [BOCA96Aa] As Double, ByRef [BOCA96Av] As Double, ByRef [BOCA96S] As Double, ByRef [BOCA96R] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetBOCA96
        ' BOCA96S is forwarded as a Double. The S parameter in a similar place in GetUBC94 and
        ' GetEuroCode8 is an Integer, so a variable declared for one of those does not match the
        ' type used here.
        Return ObjInner.GetBOCA96([Name], [BOCA96Aa], [BOCA96Av], [BOCA96S], [BOCA96R], [DampRatio])
    End Function
    ''' <summary>
    ''' The parameter names carry the 2002 prefix, but this member forwards to the 2010 inner
    ''' getter. Its parameter list is the same as GetChinese2002's, so only the method name decides
    ''' which inner member answers.
    ''' </summary>
    Private Function GetChinese2010(ByVal [Name] As String, ByRef [JGJ32002AlphaMax] As Double, ByRef [JGJ32002SI] As Integer, ByRef [JGJ32002Tg] As Double, ByRef [JGJ32002PTDF] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetChinese2010
        ' JGJ32002SI is the one Integer and sits between two Doubles. AlphaMax comes before it,
        ' and Tg and PTDF come after it, ahead of DampRatio.
        Return ObjInner.GetChinese2010([Name], [JGJ32002AlphaMax], [JGJ32002SI], [JGJ32002Tg], [JGJ32002PTDF], [DampRatio])
    End Function
    ''' <summary>
    ''' Direction is an Integer code and takes the first slot after Name. PeakAccel, Tg and
    ''' DampRatio follow as Doubles.
    ''' </summary>
    Private Function GetCJJ1662011(ByVal [Name] As String, ByRef [Direction] As Integer, ByRef [PeakAccel] As Double, ByRef [Tg] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetCJJ1662011
        Return ObjInner.GetCJJ1662011([Name], [Direction], [PeakAccel], [Tg], [DampRatio])
    End Function
    ''' <summary>
    ''' EuroCode8S is an Integer placed between the Doubles EuroCode8Ag and EuroCode8N. Despite the
    ''' similar names, this member and GetEurocode82004 forward to different inner members with
    ''' different parameter lists.
    ''' </summary>
    Private Function GetEuroCode8(ByVal [Name] As String, ByRef [EuroCode8Ag] As Double, ByRef [EuroCode8S] As Integer, ByRef [EuroCode8N] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetEuroCode8
        Return ObjInner.GetEuroCode8([Name], [EuroCode8Ag], [EuroCode8S], [EuroCode8N], [DampRatio])
    End Function
    ''' <summary>
    ''' The two Integer codes come first, GroundType before SpectrumType. GetEurocode82004_1 has
    ''' them the other way round, with SpectrumType before GroundType.
    ''' </summary>
    Private Function GetEurocode82004(ByVal [Name] As String, ByRef [EURO2004GroundType] As Integer, ByRef [EURO2004SpectrumType] As Integer, ByRef [EURO2004Ag] As Double, ByRef [EURO2004Beta] As Double, ByRef [EURO2004Q] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetEurocode82004
        ' Ag, Beta and Q follow as three Doubles in a row, then DampRatio. GetEurocode82004_1
        ' keeps Beta and Q in the same relative order but puts S, AvgOverAg and the Tb, Tc, Td
        ' values between Ag and Beta.
        Return ObjInner.GetEurocode82004([Name], [EURO2004GroundType], [EURO2004SpectrumType], [EURO2004Ag], [EURO2004Beta], [EURO2004Q], [DampRatio])
    End Function
    ''' <summary>
    ''' Fourteen positional arguments, with four Integer codes and then nine Doubles in a row. A
    ''' slip in order here is easy to make and the compiler does not catch it.
    ''' </summary>
    Private Function GetEurocode82004_1(ByVal [Name] As String, ByRef [EURO2004Country] As Integer, ByRef [EURO2004Direction] As Integer, ByRef [EURO2004SpectrumType] As Integer, ByRef [EURO2004GroundType] As Integer, ByRef [EURO2004Ag] As Double, ByRef [EURO2004S] As Double, ByRef [EURO2004AvgOverAg] As Double, ByRef [EURO2004Tb] As Double, ByRef [EURO2004Tc] As Double, ByRef [EURO2004Td] As Double, ByRef [EURO2004Beta] As Double, ByRef [EURO2004Q] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetEurocode82004_1
        ' Country and Direction come in front of the SpectrumType and GroundType pair. An argument
        ' list copied from GetEurocode82004 would therefore be shifted by two positions and would
        ' also have its two type codes swapped.
        Return ObjInner.GetEurocode82004_1([Name], [EURO2004Country], [EURO2004Direction], [EURO2004SpectrumType], [EURO2004GroundType], [EURO2004Ag], [EURO2004S], [EURO2004AvgOverAg], [EURO2004Tb], [EURO2004Tc], [EURO2004Td], [EURO2004Beta], [EURO2004Q], [DampRatio])
    End Function
    ''' <summary>
    ''' FileName is ByRef as well, so the caller's string variable is replaced by whatever the inner
    ''' call writes.
    ''' </summary>
    Private Function GetFromFile(ByVal [Name] As String, ByRef [FileName] As String, ByRef [HeadLines] As Integer, ByRef [DampRatio] As Double, ByRef [ValueType] As Integer) As Integer Implements cFunctionRS.GetFromFile
        ' HeadLines and ValueType are both Integers, separated by the Double DampRatio. ValueType
        ' has no default here, unlike SetFromFile, so a caller must always pass a variable for it.
        Return ObjInner.GetFromFile([Name], [FileName], [HeadLines], [DampRatio], [ValueType])
    End Function
    ''' <summary>
    ''' Only two Doubles, Ss then S1, come before DampRatio. SetIBC2003 and GetNEHRP97 take the same
    ''' three values in the same order.
    ''' </summary>
    Private Function GetIBC2003(ByVal [Name] As String, ByRef [Ss] As Double, ByRef [S1] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetIBC2003
        ' GetUBC97 also takes three Doubles after Name. A call sent to the wrong one of these
        ' members still compiles, and it simply reaches a different inner member.
        Return ObjInner.GetIBC2003([Name], [Ss], [S1], [DampRatio])
    End Function
    ''' <summary>
    ''' ZipCode is a String passed through untouched. Latitude and Longitude are adjacent Doubles,
    ''' so their order matters. The IBC2009 and IBC2012 getters and the matching setters use the
    ''' same layout.
    ''' </summary>
    Private Function GetIBC2006(ByVal [Name] As String, ByRef [IBC2006Option] As Integer, ByRef [Latitude] As Double, ByRef [Longitude] As Double, ByRef [ZipCode] As String, ByRef [Ss] As Double, ByRef [S1] As Double, ByRef [Tl] As Double, ByRef [SiteClass] As Integer, ByRef [Fa] As Double, ByRef [Fv] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetIBC2006
        ' Ss, S1 and Tl are three Doubles in a row. Fa and Fv form another adjacent pair after the
        ' Integer SiteClass, so each of these groups depends on position alone.
        Return ObjInner.GetIBC2006([Name], [IBC2006Option], [Latitude], [Longitude], [ZipCode], [Ss], [S1], [Tl], [SiteClass], [Fa], [Fv], [DampRatio])
    End Function
    ''' <summary>
    ''' Apart from the name of the option parameter, the twelve parameters match GetIBC2006 in type
    ''' and order. The only difference is which inner member is called.
    ''' </summary>
    Private Function GetIBC2009(ByVal [Name] As String, ByRef [IBC2009Option] As Integer, ByRef [Latitude] As Double, ByRef [Longitude] As Double, ByRef [ZipCode] As String, ByRef [Ss] As Double, ByRef [S1] As Double, ByRef [Tl] As Double, ByRef [SiteClass] As Integer, ByRef [Fa] As Double, ByRef [Fv] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetIBC2009
        ' The wrapper does not link IBC2009Option to which of the coordinate, ZipCode or Ss/S1
        ' slots matter. Every slot is forwarded whatever the option holds.
        Return ObjInner.GetIBC2009([Name], [IBC2009Option], [Latitude], [Longitude], [ZipCode], [Ss], [S1], [Tl], [SiteClass], [Fa], [Fv], [DampRatio])
    End Function
    ''' <summary>
    ''' Besides the option code, SiteClass is the only Integer in the list. It is the ninth
    ''' argument, between Tl and Fa.
    ''' </summary>
    Private Function GetIBC2012(ByVal [Name] As String, ByRef [IBC2012Option] As Integer, ByRef [Latitude] As Double, ByRef [Longitude] As Double, ByRef [ZipCode] As String, ByRef [Ss] As Double, ByRef [S1] As Double, ByRef [Tl] As Double, ByRef [SiteClass] As Integer, ByRef [Fa] As Double, ByRef [Fv] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetIBC2012
        ' This forwards the same list as GetIBC2009. Tl appears in all three IBC getters. The
        ' AASHTO getters have PGA and FPGA in place of Tl, and GetNCHRP2007 has none of the three.
        Return ObjInner.GetIBC2012([Name], [IBC2012Option], [Latitude], [Longitude], [ZipCode], [Ss], [S1], [Tl], [SiteClass], [Fa], [Fv], [DampRatio])
    End Function
    ''' <summary>
    ''' INZ is a Double, INS an Integer, then DampRatio. GetUBC94 and GetNZS42031992 have the same
    ''' Double, Integer, Double layout, so a call sent to the wrong one of the three still compiles.
    ''' </summary>
    Private Function GetIS18932002(ByVal [Name] As String, ByRef [INZ] As Double, ByRef [INS] As Integer, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetIS18932002
        Return ObjInner.GetIS18932002([Name], [INZ], [INS], [DampRatio])
    End Function
    ''' <summary>
    ''' ItalSoilType is the only Integer and takes the second slot. ItalQ and ItalLevel are adjacent
    ''' Doubles just before DampRatio.
    ''' </summary>
    Private Function GetItalian3274(ByVal [Name] As String, ByRef [ItalAg] As Double, ByRef [ItalSoilType] As Integer, ByRef [ItalQ] As Double, ByRef [ItalLevel] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetItalian3274
        Return ObjInner.GetItalian3274([Name], [ItalAg], [ItalSoilType], [ItalQ], [ItalLevel], [DampRatio])
    End Function
    ''' <summary>
    ''' Compared with GetCJJ1662011, this member inserts Ci and Cs between Tg and DampRatio.
    ''' Direction stays an Integer in the first slot after Name.
    ''' </summary>
    Private Function GetJTGB022013(ByVal [Name] As String, ByRef [Direction] As Integer, ByRef [PeakAccel] As Double, ByRef [Tg] As Double, ByRef [Ci] As Double, ByRef [Cs] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetJTGB022013
        ' Ci and Cs are adjacent Doubles, so only position tells them apart. The same holds for
        ' the Ci/Cs pair in GetChineseJTGTB02012008 and GetJTGT2231012020.
        Return ObjInner.GetJTGB022013([Name], [Direction], [PeakAccel], [Tg], [Ci], [Cs], [DampRatio])
    End Function
    ''' <summary>
    ''' Five Doubles, PGA, S02, S05, S1 and S2, come one after another before the Integer SiteClass.
    ''' Fa, Fv and DampRatio follow. A shift anywhere among the first five moves values between
    ''' slots with no error.
    ''' </summary>
    Private Function GetNBCC2005(ByVal [Name] As String, ByRef [PGA] As Double, ByRef [S02] As Double, ByRef [S05] As Double, ByRef [S1] As Double, ByRef [S2] As Double, ByRef [SiteClass] As Integer, ByRef [Fa] As Double, ByRef [Fv] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetNBCC2005
        Return ObjInner.GetNBCC2005([Name], [PGA], [S02], [S05], [S1], [S2], [SiteClass], [Fa], [Fv], [DampRatio])
    End Function
    ''' <summary>
    ''' The parameter list and order are the same as GetNBCC2005, but the call goes to the 2010
    ''' inner member. Switching between the two changes only the method called, not the arguments.
    ''' </summary>
    Private Function GetNBCC2010(ByVal [Name] As String, ByRef [PGA] As Double, ByRef [S02] As Double, ByRef [S05] As Double, ByRef [S1] As Double, ByRef [S2] As Double, ByRef [SiteClass] As Integer, ByRef [Fa] As Double, ByRef [Fv] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetNBCC2010
        Return ObjInner.GetNBCC2010([Name], [PGA], [S02], [S05], [S1], [S2], [SiteClass], [Fa], [Fv], [DampRatio])
    End Function
    ''' <summary>
    ''' There are sixteen positional arguments: seven Doubles from PGA to S10, the Integer
    ''' SiteClass, six Doubles from F02 to F10, then DampRatio. Compared with GetNBCC2010, S5 and
    ''' S10 follow S2, and six F factors replace Fa and Fv, so argument lists do not carry over.
    ''' </summary>
    Private Function GetNBCC2015(ByVal [Name] As String, ByRef [PGA] As Double, ByRef [S02] As Double, ByRef [S05] As Double, ByRef [S1] As Double, ByRef [S2] As Double, ByRef [S5] As Double, ByRef [S10] As Double, ByRef [SiteClass] As Integer, ByRef [F02] As Double, ByRef [F05] As Double, ByRef [F1] As Double, ByRef [F2] As Double, ByRef [F5] As Double, ByRef [F10] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetNBCC2015
        ' The S group and the F group use the same suffix order (02, 05, 1, 2, 5, 10). The wrapper
        ' relies only on that position order, never on the names, to line the list up with the
        ' inner member's.
        Return ObjInner.GetNBCC2015([Name], [PGA], [S02], [S05], [S1], [S2], [S5], [S10], [SiteClass], [F02], [F05], [F1], [F2], [F5], [F10], [DampRatio])
    End Function
    ''' <summary>
    ''' Zvr is a Double, while Za and Zv are adjacent Integers. Swapping Za and Zv therefore
    ''' compiles without any warning.
    ''' </summary>
    Private Function GetNBCC95(ByVal [Name] As String, ByRef [Zvr] As Double, ByRef [Za] As Integer, ByRef [Zv] As Integer, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetNBCC95
        Return ObjInner.GetNBCC95([Name], [Zvr], [Za], [Zv], [DampRatio])
    End Function
    Private Function GetNEHRP97(ByVal [Name] As String, ByRef [NEHRP97Ss] As Double, ByRef [NEHRP97S1] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetNEHRP97
        Return ObjInner.GetNEHRP97([Name], [NEHRP97Ss], [NEHRP97S1], [DampRatio])
    End Function
    ''' <summary>
    ''' NZS2004SiteClass, an Integer, comes first, and Z, R and Dist are three adjacent Doubles.
    ''' GetNZS11702004_1 adds SpectrumType in front and ConsiderTSite and TSite after Dist, so the
    ''' two members are not interchangeable.
    ''' </summary>
    Private Function GetNZS11702004(ByVal [Name] As String, ByRef [NZS2004SiteClass] As Integer, ByRef [NZS2004Z] As Double, ByRef [NZS2004R] As Double, ByRef [NZS2004Dist] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetNZS11702004
        Return ObjInner.GetNZS11702004([Name], [NZS2004SiteClass], [NZS2004Z], [NZS2004R], [NZS2004Dist], [DampRatio])
    End Function
    Private Function GetNZS42031992(ByVal [Name] As String, ByRef [NZS4203SF] As Double, ByRef [NZS4203S] As Integer, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetNZS42031992
        Return ObjInner.GetNZS42031992([Name], [NZS4203SF], [NZS4203S], [DampRatio])
    End Function
    ''' <summary>
    ''' Direction, Seismicity and SoilCat are three adjacent Integers, so nothing checks their
    ''' order. NonlinearSoil is a Boolean that sits between KPsiFactor and ASoil.
    ''' </summary>
    Private Function GetSP14133302014(ByVal [Name] As String, ByRef [Direction] As Integer, ByRef [Seismicity] As Integer, ByRef [SoilCat] As Integer, ByRef [K0Factor] As Double, ByRef [K1Factor] As Double, ByRef [KPsiFactor] As Double, ByRef [NonlinearSoil] As Boolean, ByRef [ASoil] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetSP14133302014
        ' K0Factor, K1Factor and KPsiFactor are forwarded as three consecutive Doubles in that
        ' order, followed by the Boolean, ASoil and DampRatio.
        Return ObjInner.GetSP14133302014([Name], [Direction], [Seismicity], [SoilCat], [K0Factor], [K1Factor], [KPsiFactor], [NonlinearSoil], [ASoil], [DampRatio])
    End Function
    Private Function GetUBC94(ByVal [Name] As String, ByRef [UBC94Z] As Double, ByRef [UBC94S] As Integer, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetUBC94
        Return ObjInner.GetUBC94([Name], [UBC94Z], [UBC94S], [DampRatio])
    End Function
    ''' <summary>
    ''' UBC97Ca and UBC97Cv are adjacent Doubles with DampRatio right after. All three value slots
    ''' share one type.
    ''' </summary>
    Private Function GetUBC97(ByVal [Name] As String, ByRef [UBC97Ca] As Double, ByRef [UBC97Cv] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetUBC97
        Return ObjInner.GetUBC97([Name], [UBC97Ca], [UBC97Cv], [DampRatio])
    End Function
    ''' <summary>
    ''' Period and Value are ByRef arrays, so the inner call can hand back new arrays of a different
    ''' length. Callers should size their loops from the returned arrays or NumberItems, not from
    ''' what they passed in.
    ''' </summary>
    Private Function GetUser(ByVal [Name] As String, ByRef [NumberItems] As Integer, ByRef [Period]() As Double, ByRef [Value]() As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetUser
        ' Both arrays are handed on as they are, with no allocation or resizing here. An array
        ' variable that holds Nothing reaches the inner call as Nothing.
        Return ObjInner.GetUser([Name], [NumberItems], [Period], [Value], [DampRatio])
    End Function
    ''' <summary>
    ''' This is the ByVal mirror of GetAS11702007, with the Integer site class first and five
    ''' Doubles after it. The caller's variables stay unchanged whatever the inner member does with
    ''' the values.
    ''' </summary>
    Private Function SetAS11702007(ByVal [Name] As String, ByVal [AS2007SiteClass] As Integer, ByVal [AS2007Kp] As Double, ByVal [AS2007Z] As Double, ByVal [AS2007Sp] As Double, ByVal [AS2007Mu] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetAS11702007
        Return ObjInner.SetAS11702007([Name], [AS2007SiteClass], [AS2007Kp], [AS2007Z], [AS2007Sp], [AS2007Mu], [DampRatio])
    End Function
    ''' <summary>
    ''' This mirrors GetBOCA96: five Doubles after Name in the same order, with BOCA96S again a
    ''' Double rather than an Integer.
    ''' </summary>
    Private Function SetBOCA96(ByVal [Name] As String, ByVal [BOCA96Aa] As Double, ByVal [BOCA96Av] As Double, ByVal [BOCA96S] As Double, ByVal [BOCA96R] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetBOCA96
        Return ObjInner.SetBOCA96([Name], [BOCA96Aa], [BOCA96Av], [BOCA96S], [BOCA96R], [DampRatio])
    End Function
    ''' <summary>
    ''' SetChinese2002 and SetChinese2010 take identical parameter lists but forward to different
    ''' inner members. Keep each call pointing at its own member.
    ''' </summary>
    Private Function SetChinese2002(ByVal [Name] As String, ByVal [JGJ32002AlphaMax] As Double, ByVal [JGJ32002SI] As Integer, ByVal [JGJ32002Tg] As Double, ByVal [JGJ32002PTDF] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetChinese2002
        Return ObjInner.SetChinese2002([Name], [JGJ32002AlphaMax], [JGJ32002SI], [JGJ32002Tg], [JGJ32002PTDF], [DampRatio])
    End Function
    Private Function SetChinese2010(ByVal [Name] As String, ByVal [JGJ32002AlphaMax] As Double, ByVal [JGJ32002SI] As Integer, ByVal [JGJ32002Tg] As Double, ByVal [JGJ32002PTDF] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetChinese2010
        Return ObjInner.SetChinese2010([Name], [JGJ32002AlphaMax], [JGJ32002SI], [JGJ32002Tg], [JGJ32002PTDF], [DampRatio])
    End Function
    ''' <summary>
    ''' This is the ByVal mirror of GetCJJ1662011. Direction is the Integer first, then PeakAccel,
    ''' Tg and DampRatio.
    ''' </summary>
    Private Function SetCJJ1662011(ByVal [Name] As String, ByVal [Direction] As Integer, ByVal [PeakAccel] As Double, ByVal [Tg] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetCJJ1662011
        Return ObjInner.SetCJJ1662011([Name], [Direction], [PeakAccel], [Tg], [DampRatio])
    End Function
    ''' <summary>
    ''' As in GetEuroCode8, the Integer EuroCode8S sits between the two Doubles Ag and N.
    ''' </summary>
    Private Function SetEuroCode8(ByVal [Name] As String, ByVal [EuroCode8Ag] As Double, ByVal [EuroCode8S] As Integer, ByVal [EuroCode8N] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetEuroCode8
        Return ObjInner.SetEuroCode8([Name], [EuroCode8Ag], [EuroCode8S], [EuroCode8N], [DampRatio])
    End Function
    ''' <summary>
    ''' As in the getter, GroundType comes before SpectrumType. SetEurocode82004_1 puts SpectrumType
    ''' first, so reusing an argument list between the two would swap the codes.
    ''' </summary>
    Private Function SetEurocode82004(ByVal [Name] As String, ByVal [EURO2004GroundType] As Integer, ByVal [EURO2004SpectrumType] As Integer, ByVal [EURO2004Ag] As Double, ByVal [EURO2004Beta] As Double, ByVal [EURO2004Q] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetEurocode82004
        Return ObjInner.SetEurocode82004([Name], [EURO2004GroundType], [EURO2004SpectrumType], [EURO2004Ag], [EURO2004Beta], [EURO2004Q], [DampRatio])
    End Function
    ''' <summary>
    ''' Tb, Tc and Td are three consecutive Doubles, forwarded in that order between AvgOverAg and
    ''' Beta.
    ''' </summary>
    Private Function SetEurocode82004_1(ByVal [Name] As String, ByVal [EURO2004Country] As Integer, ByVal [EURO2004Direction] As Integer, ByVal [EURO2004SpectrumType] As Integer, ByVal [EURO2004GroundType] As Integer, ByVal [EURO2004Ag] As Double, ByVal [EURO2004S] As Double, ByVal [EURO2004AvgOverAg] As Double, ByVal [EURO2004Tb] As Double, ByVal [EURO2004Tc] As Double, ByVal [EURO2004Td] As Double, ByVal [EURO2004Beta] As Double, ByVal [EURO2004Q] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetEurocode82004_1
        Return ObjInner.SetEurocode82004_1([Name], [EURO2004Country], [EURO2004Direction], [EURO2004SpectrumType], [EURO2004GroundType], [EURO2004Ag], [EURO2004S], [EURO2004AvgOverAg], [EURO2004Tb], [EURO2004Tc], [EURO2004Td], [EURO2004Beta], [EURO2004Q], [DampRatio])
    End Function
    ''' <summary>
    ''' ValueType is always passed on explicitly, so the inner member receives 2 when it is omitted
    ''' through this signature. It never falls back to any default of its own.
    ''' </summary>
    Private Function SetFromFile(ByVal [Name] As String, ByVal [FileName] As String, ByVal [HeadLines] As Integer, ByVal [DampRatio] As Double, Optional ByVal [ValueType] As Integer = 2) As Integer Implements cFunctionRS.SetFromFile
        ' FileName is ByVal here. Unlike GetFromFile, the caller's string variable is never
        ' replaced by this call.
        Return ObjInner.SetFromFile([Name], [FileName], [HeadLines], [DampRatio], [ValueType])
    End Function
    ''' <summary>
    ''' Ss, S1 and DampRatio are three Doubles in the same order as GetIBC2003 and SetNEHRP97.
    ''' </summary>
    Private Function SetIBC2003(ByVal [Name] As String, ByVal [Ss] As Double, ByVal [S1] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetIBC2003
        Return ObjInner.SetIBC2003([Name], [Ss], [S1], [DampRatio])
    End Function
    ''' <summary>
    ''' This is the ByVal mirror of GetIBC2006, with ZipCode as a String in the fifth slot. Every
    ''' value is forwarded whatever IBC2006Option holds, and nothing here blanks the slots the
    ''' option might not use.
    ''' </summary>
    Private Function SetIBC2006(ByVal [Name] As String, ByVal [IBC2006Option] As Integer, ByVal [Latitude] As Double, ByVal [Longitude] As Double, ByVal [ZipCode] As String, ByVal [Ss] As Double, ByVal [S1] As Double, ByVal [Tl] As Double, ByVal [SiteClass] As Integer, ByVal [Fa] As Double, ByVal [Fv] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetIBC2006
        Return ObjInner.SetIBC2006([Name], [IBC2006Option], [Latitude], [Longitude], [ZipCode], [Ss], [S1], [Tl], [SiteClass], [Fa], [Fv], [DampRatio])
    End Function
    ''' <summary>
    ''' The list matches SetIBC2006 position for position, but the call goes to the 2009 inner
    ''' member.
    ''' </summary>
    Private Function SetIBC2009(ByVal [Name] As String, ByVal [IBC2009Option] As Integer, ByVal [Latitude] As Double, ByVal [Longitude] As Double, ByVal [ZipCode] As String, ByVal [Ss] As Double, ByVal [S1] As Double, ByVal [Tl] As Double, ByVal [SiteClass] As Integer, ByVal [Fa] As Double, ByVal [Fv] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetIBC2009
        Return ObjInner.SetIBC2009([Name], [IBC2009Option], [Latitude], [Longitude], [ZipCode], [Ss], [S1], [Tl], [SiteClass], [Fa], [Fv], [DampRatio])
    End Function
    ''' <summary>
    ''' The layout is again the same as the other IBC setters, and the call goes to the 2012 inner
    ''' member.
    ''' </summary>
    Private Function SetIBC2012(ByVal [Name] As String, ByVal [IBC2012Option] As Integer, ByVal [Latitude] As Double, ByVal [Longitude] As Double, ByVal [ZipCode] As String, ByVal [Ss] As Double, ByVal [S1] As Double, ByVal [Tl] As Double, ByVal [SiteClass] As Integer, ByVal [Fa] As Double, ByVal [Fv] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetIBC2012
        Return ObjInner.SetIBC2012([Name], [IBC2012Option], [Latitude], [Longitude], [ZipCode], [Ss], [S1], [Tl], [SiteClass], [Fa], [Fv], [DampRatio])
    End Function
    ''' <summary>
    ''' The layout is Double, Integer, Double, as in GetIS18932002, so the same three variables can
    ''' be passed in order.
    ''' </summary>
    Private Function SetIS18932002(ByVal [Name] As String, ByVal [INZ] As Double, ByVal [INS] As Integer, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetIS18932002
        Return ObjInner.SetIS18932002([Name], [INZ], [INS], [DampRatio])
    End Function
    ''' <summary>
    ''' ItalSoilType is the second argument and the only Integer. ItalQ and ItalLevel stay adjacent
    ''' before DampRatio.
    ''' </summary>
    Private Function SetItalian3274(ByVal [Name] As String, ByVal [ItalAg] As Double, ByVal [ItalSoilType] As Integer, ByVal [ItalQ] As Double, ByVal [ItalLevel] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetItalian3274
        Return ObjInner.SetItalian3274([Name], [ItalAg], [ItalSoilType], [ItalQ], [ItalLevel], [DampRatio])
    End Function
    ''' <summary>
    ''' Ci and Cs sit between Tg and DampRatio, just as in GetJTGB022013.
    ''' </summary>
    Private Function SetJTGB022013(ByVal [Name] As String, ByVal [Direction] As Integer, ByVal [PeakAccel] As Double, ByVal [Tg] As Double, ByVal [Ci] As Double, ByVal [Cs] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetJTGB022013
        Return ObjInner.SetJTGB022013([Name], [Direction], [PeakAccel], [Tg], [Ci], [Cs], [DampRatio])
    End Function
    ''' <summary>
    ''' Five Doubles come before the Integer SiteClass, then Fa, Fv and DampRatio, matching
    ''' GetNBCC2005.
    ''' </summary>
    Private Function SetNBCC2005(ByVal [Name] As String, ByVal [PGA] As Double, ByVal [S02] As Double, ByVal [S05] As Double, ByVal [S1] As Double, ByVal [S2] As Double, ByVal [SiteClass] As Integer, ByVal [Fa] As Double, ByVal [Fv] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetNBCC2005
        Return ObjInner.SetNBCC2005([Name], [PGA], [S02], [S05], [S1], [S2], [SiteClass], [Fa], [Fv], [DampRatio])
    End Function
    ''' <summary>
    ''' The parameter list is the same as SetNBCC2005, and only the inner member called differs.
    ''' </summary>
    Private Function SetNBCC2010(ByVal [Name] As String, ByVal [PGA] As Double, ByVal [S02] As Double, ByVal [S05] As Double, ByVal [S1] As Double, ByVal [S2] As Double, ByVal [SiteClass] As Integer, ByVal [Fa] As Double, ByVal [Fv] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetNBCC2010
        Return ObjInner.SetNBCC2010([Name], [PGA], [S02], [S05], [S1], [S2], [SiteClass], [Fa], [Fv], [DampRatio])
    End Function
    ''' <summary>
    ''' This is the ByVal mirror of GetNBCC2015, with sixteen positions: seven S-type Doubles,
    ''' SiteClass, six F factors and DampRatio.
    ''' </summary>
    Private Function SetNBCC2015(ByVal [Name] As String, ByVal [PGA] As Double, ByVal [S02] As Double, ByVal [S05] As Double, ByVal [S1] As Double, ByVal [S2] As Double, ByVal [S5] As Double, ByVal [S10] As Double, ByVal [SiteClass] As Integer, ByVal [F02] As Double, ByVal [F05] As Double, ByVal [F1] As Double, ByVal [F2] As Double, ByVal [F5] As Double, ByVal [F10] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetNBCC2015
        Return ObjInner.SetNBCC2015([Name], [PGA], [S02], [S05], [S1], [S2], [S5], [S10], [SiteClass], [F02], [F05], [F1], [F2], [F5], [F10], [DampRatio])
    End Function
    ''' <summary>
    ''' Za and Zv are adjacent Integers after the Double Zvr, as in GetNBCC95.
    ''' </summary>
    Private Function SetNBCC95(ByVal [Name] As String, ByVal [Zvr] As Double, ByVal [Za] As Integer, ByVal [Zv] As Integer, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetNBCC95
        Return ObjInner.SetNBCC95([Name], [Zvr], [Za], [Zv], [DampRatio])
    End Function
    ''' <summary>
    ''' NEHRP97Ss comes before NEHRP97S1, and both are Doubles ahead of DampRatio.
    ''' </summary>
    Private Function SetNEHRP97(ByVal [Name] As String, ByVal [NEHRP97Ss] As Double, ByVal [NEHRP97S1] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetNEHRP97
        Return ObjInner.SetNEHRP97([Name], [NEHRP97Ss], [NEHRP97S1], [DampRatio])
    End Function
    ''' <summary>
    ''' The Integer site class comes first, then Z, R and Dist as Doubles. This is not the list
    ''' taken by SetNZS11702004_1.
    ''' </summary>
    Private Function SetNZS11702004(ByVal [Name] As String, ByVal [NZS2004SiteClass] As Integer, ByVal [NZS2004Z] As Double, ByVal [NZS2004R] As Double, ByVal [NZS2004Dist] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetNZS11702004
        Return ObjInner.SetNZS11702004([Name], [NZS2004SiteClass], [NZS2004Z], [NZS2004R], [NZS2004Dist], [DampRatio])
    End Function
    ''' <summary>
    ''' The Double NZS4203SF comes before the Integer NZS4203S, matching the getter's order.
    ''' </summary>
    Private Function SetNZS42031992(ByVal [Name] As String, ByVal [NZS4203SF] As Double, ByVal [NZS4203S] As Integer, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetNZS42031992
        Return ObjInner.SetNZS42031992([Name], [NZS4203SF], [NZS4203S], [DampRatio])
    End Function
    ''' <summary>
    ''' The three Integer codes come first. The Boolean NonlinearSoil sits between KPsiFactor and
    ''' ASoil, just as in GetSP14133302014.
    ''' </summary>
    Private Function SetSP14133302014(ByVal [Name] As String, ByVal [Direction] As Integer, ByVal [Seismicity] As Integer, ByVal [SoilCat] As Integer, ByVal [K0Factor] As Double, ByVal [K1Factor] As Double, ByVal [KPsiFactor] As Double, ByVal [NonlinearSoil] As Boolean, ByVal [ASoil] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetSP14133302014
        Return ObjInner.SetSP14133302014([Name], [Direction], [Seismicity], [SoilCat], [K0Factor], [K1Factor], [KPsiFactor], [NonlinearSoil], [ASoil], [DampRatio])
    End Function
    ''' <summary>
    ''' UBC94Z is a Double and UBC94S an Integer, followed by DampRatio.
    ''' </summary>
    Private Function SetUBC94(ByVal [Name] As String, ByVal [UBC94Z] As Double, ByVal [UBC94S] As Integer, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetUBC94
        Return ObjInner.SetUBC94([Name], [UBC94Z], [UBC94S], [DampRatio])
    End Function
    ''' <summary>
    ''' Two adjacent Doubles, Ca then Cv, come ahead of DampRatio.
    ''' </summary>
    Private Function SetUBC97(ByVal [Name] As String, ByVal [UBC97Ca] As Double, ByVal [UBC97Cv] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetUBC97
        Return ObjInner.SetUBC97([Name], [UBC97Ca], [UBC97Cv], [DampRatio])
    End Function
    ''' <summary>
    ''' NumberItems is ByVal while the arrays are ByRef. The wrapper does not compare NumberItems
    ''' with the array lengths, so any mismatch reaches the inner call as is.
    ''' </summary>
    Private Function SetUser(ByVal [Name] As String, ByVal [NumberItems] As Integer, ByRef [Period]() As Double, ByRef [Value]() As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetUser
        ' Nothing here copies Period or Value before forwarding, so the inner setter works on the
        ' caller's own array objects.
        Return ObjInner.SetUser([Name], [NumberItems], [Period], [Value], [DampRatio])
    End Function
    ''' <summary>
    ''' AASHTO2006A is a Double, AASHTO2006SoilProfileType an Integer, then DampRatio. The layout is
    ''' much shorter than the AASHTO2007 and AASHTO2012 getters.
    ''' </summary>
    Private Function GetAASHTO2006(ByVal [Name] As String, ByRef [AASHTO2006A] As Double, ByRef [AASHTO2006SoilProfileType] As Integer, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetAASHTO2006
        Return ObjInner.GetAASHTO2006([Name], [AASHTO2006A], [AASHTO2006SoilProfileType], [DampRatio])
    End Function
    ''' <summary>
    ''' Thirteen positional arguments, with ZipCode between the coordinate and acceleration Doubles.
    ''' The AASHTO2012 and NCHRP2007 members follow the same pattern and must keep their inner call
    ''' in the same order.
    ''' </summary>
    Private Function GetAASHTO2007(ByVal [Name] As String, ByRef [AASHTO2007Option] As Integer, ByRef [AASHTO2007Latitude] As Double, ByRef [AASHTO2007Longitude] As Double, ByRef [AASHTO2007ZipCode] As String, ByRef [AASHTO2007Ss] As Double, ByRef [AASHTO2007S1] As Double, ByRef [AASHTO2007PGA] As Double, ByRef [AASHTO2007SiteClass] As Integer, ByRef [AASHTO2007Fa] As Double, ByRef [AASHTO2007Fv] As Double, ByRef [AASHTO2007FPGA] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetAASHTO2007
        ' PGA comes right after S1, and FPGA comes after Fv. The two values are separated by
        ' SiteClass, Fa and Fv, and each depends on its own position.
        Return ObjInner.GetAASHTO2007([Name], [AASHTO2007Option], [AASHTO2007Latitude], [AASHTO2007Longitude], [AASHTO2007ZipCode], [AASHTO2007Ss], [AASHTO2007S1], [AASHTO2007PGA], [AASHTO2007SiteClass], [AASHTO2007Fa], [AASHTO2007Fv], [AASHTO2007FPGA], [DampRatio])
    End Function
    ''' <summary>
    ''' The layout is the same as GetAASHTO2007, with thirteen slots in the same order, but the call
    ''' is forwarded to the 2012 inner member.
    ''' </summary>
    Private Function GetAASHTO2012(ByVal [Name] As String, ByRef [AASHTO2012Option] As Integer, ByRef [AASHTO2012Latitude] As Double, ByRef [AASHTO2012Longitude] As Double, ByRef [AASHTO2012ZipCode] As String, ByRef [AASHTO2012Ss] As Double, ByRef [AASHTO2012S1] As Double, ByRef [AASHTO2012PGA] As Double, ByRef [AASHTO2012SiteClass] As Integer, ByRef [AASHTO2012Fa] As Double, ByRef [AASHTO2012Fv] As Double, ByRef [AASHTO2012FPGA] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetAASHTO2012
        ' Every parameter carries the AASHTO2012 prefix, but only position decides where each
        ' lands in the inner call.
        Return ObjInner.GetAASHTO2012([Name], [AASHTO2012Option], [AASHTO2012Latitude], [AASHTO2012Longitude], [AASHTO2012ZipCode], [AASHTO2012Ss], [AASHTO2012S1], [AASHTO2012PGA], [AASHTO2012SiteClass], [AASHTO2012Fa], [AASHTO2012Fv], [AASHTO2012FPGA], [DampRatio])
    End Function
    ''' <summary>
    ''' The parameter list is the same as GetChinese2010, and the call goes to the 2002 inner
    ''' member.
    ''' </summary>
    Private Function GetChinese2002(ByVal [Name] As String, ByRef [JGJ32002AlphaMax] As Double, ByRef [JGJ32002SI] As Integer, ByRef [JGJ32002Tg] As Double, ByRef [JGJ32002PTDF] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetChinese2002
        Return ObjInner.GetChinese2002([Name], [JGJ32002AlphaMax], [JGJ32002SI], [JGJ32002Tg], [JGJ32002PTDF], [DampRatio])
    End Function
    ''' <summary>
    ''' GB501112006A is a Double, SI an Integer and Tg a Double, then DampRatio. The order is the
    ''' same as the JGJ getters, which have PTDF as one extra value.
    ''' </summary>
    Private Function GetChineseGB501112006(ByVal [Name] As String, ByRef [GB501112006A] As Double, ByRef [GB501112006SI] As Integer, ByRef [GB501112006Tg] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetChineseGB501112006
        Return ObjInner.GetChineseGB501112006([Name], [GB501112006A], [GB501112006SI], [GB501112006Tg], [DampRatio])
    End Function
    ''' <summary>
    ''' JTGTB02012008Dir is a Double and is the last value before DampRatio. In GetCJJ1662011,
    ''' GetJTGB022013 and GetSP14133302014, Direction is an Integer in the first slot, so a variable
    ''' for this one must be a Double.
    ''' </summary>
    Private Function GetChineseJTGTB02012008(ByVal [Name] As String, ByRef [JTGTB02012008A] As Double, ByRef [JTGTB02012008SI] As Integer, ByRef [JTGTB02012008Tg] As Double, ByRef [JTGTB02012008Ci] As Double, ByRef [JTGTB02012008Cs] As Double, ByRef [JTGTB02012008Dir] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetChineseJTGTB02012008
        Return ObjInner.GetChineseJTGTB02012008([Name], [JTGTB02012008A], [JTGTB02012008SI], [JTGTB02012008Tg], [JTGTB02012008Ci], [JTGTB02012008Cs], [JTGTB02012008Dir], [DampRatio])
    End Function
    ''' <summary>
    ''' There are eleven positions, like GetAASHTO2007 without PGA and FPGA. SiteClass moves up to
    ''' the eighth slot, right after S1.
    ''' </summary>
    Private Function GetNCHRP2007(ByVal [Name] As String, ByRef [NCHRP2007Option] As Integer, ByRef [NCHRP2007Latitude] As Double, ByRef [NCHRP2007Longitude] As Double, ByRef [NCHRP2007ZipCode] As String, ByRef [NCHRP2007SS] As Double, ByRef [NCHRP2007S1] As Double, ByRef [NCHRP2007SiteClass] As Integer, ByRef [NCHRP2007Fa] As Double, ByRef [NCHRP2007Fv] As Double, ByRef [DampRatio] As Double) As Integer Implements cFunctionRS.GetNCHRP2007
        ' The getter spells its parameter NCHRP2007SS and the setter NCHRP2007Ss. Visual Basic
        ' names are not case-sensitive and arguments go by position, so the spelling has no
        ' effect.
        Return ObjInner.GetNCHRP2007([Name], [NCHRP2007Option], [NCHRP2007Latitude], [NCHRP2007Longitude], [NCHRP2007ZipCode], [NCHRP2007SS], [NCHRP2007S1], [NCHRP2007SiteClass], [NCHRP2007Fa], [NCHRP2007Fv], [DampRatio])
    End Function
    ''' <summary>
    ''' This is the ByVal mirror of GetAASHTO2006: a Double, an Integer, then DampRatio.
    ''' </summary>
    Private Function SetAASHTO2006(ByVal [Name] As String, ByVal [AASHTO2006A] As Double, ByVal [AASHTO2006SoilProfileType] As Integer, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetAASHTO2006
        Return ObjInner.SetAASHTO2006([Name], [AASHTO2006A], [AASHTO2006SoilProfileType], [DampRatio])
    End Function
    ''' <summary>
    ''' This is the ByVal mirror of GetAASHTO2007. ZipCode stays a String in the fifth slot, and PGA
    ''' and FPGA keep their separate positions.
    ''' </summary>
    Private Function SetAASHTO2007(ByVal [Name] As String, ByVal [AASHTO2007Option] As Integer, ByVal [AASHTO2007Latitude] As Double, ByVal [AASHTO2007Longitude] As Double, ByVal [AASHTO2007ZipCode] As String, ByVal [AASHTO2007Ss] As Double, ByVal [AASHTO2007S1] As Double, ByVal [AASHTO2007PGA] As Double, ByVal [AASHTO2007SiteClass] As Integer, ByVal [AASHTO2007Fa] As Double, ByVal [AASHTO2007Fv] As Double, ByVal [AASHTO2007FPGA] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetAASHTO2007
        Return ObjInner.SetAASHTO2007([Name], [AASHTO2007Option], [AASHTO2007Latitude], [AASHTO2007Longitude], [AASHTO2007ZipCode], [AASHTO2007Ss], [AASHTO2007S1], [AASHTO2007PGA], [AASHTO2007SiteClass], [AASHTO2007Fa], [AASHTO2007Fv], [AASHTO2007FPGA], [DampRatio])
    End Function
    ''' <summary>
    ''' The layout matches SetAASHTO2007, and the call goes to the 2012 inner member.
    ''' </summary>
    Private Function SetAASHTO2012(ByVal [Name] As String, ByVal [AASHTO2012Option] As Integer, ByVal [AASHTO2012Latitude] As Double, ByVal [AASHTO2012Longitude] As Double, ByVal [AASHTO2012ZipCode] As String, ByVal [AASHTO2012Ss] As Double, ByVal [AASHTO2012S1] As Double, ByVal [AASHTO2012PGA] As Double, ByVal [AASHTO2012SiteClass] As Integer, ByVal [AASHTO2012Fa] As Double, ByVal [AASHTO2012Fv] As Double, ByVal [AASHTO2012FPGA] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetAASHTO2012
        Return ObjInner.SetAASHTO2012([Name], [AASHTO2012Option], [AASHTO2012Latitude], [AASHTO2012Longitude], [AASHTO2012ZipCode], [AASHTO2012Ss], [AASHTO2012S1], [AASHTO2012PGA], [AASHTO2012SiteClass], [AASHTO2012Fa], [AASHTO2012Fv], [AASHTO2012FPGA], [DampRatio])
    End Function
    ''' <summary>
    ''' The Integer SI sits between the Doubles A and Tg, matching GetChineseGB501112006.
    ''' </summary>
    Private Function SetChineseGB501112006(ByVal [Name] As String, ByVal [GB501112006A] As Double, ByVal [GB501112006SI] As Integer, ByVal [GB501112006Tg] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetChineseGB501112006
        Return ObjInner.SetChineseGB501112006([Name], [GB501112006A], [GB501112006SI], [GB501112006Tg], [DampRatio])
    End Function
    ''' <summary>
    ''' JTGTB02012008Dir is again a Double in the second-to-last slot, matching the getter.
    ''' </summary>
    Private Function SetChineseJTGTB02012008(ByVal [Name] As String, ByVal [JTGTB02012008A] As Double, ByVal [JTGTB02012008SI] As Integer, ByVal [JTGTB02012008Tg] As Double, ByVal [JTGTB02012008Ci] As Double, ByVal [JTGTB02012008Cs] As Double, ByVal [JTGTB02012008Dir] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetChineseJTGTB02012008
        Return ObjInner.SetChineseJTGTB02012008([Name], [JTGTB02012008A], [JTGTB02012008SI], [JTGTB02012008Tg], [JTGTB02012008Ci], [JTGTB02012008Cs], [JTGTB02012008Dir], [DampRatio])
    End Function
    ''' <summary>
    ''' This is the ByVal mirror of GetNCHRP2007, with eleven positions and SiteClass eighth.
    ''' </summary>
    Private Function SetNCHRP2007(ByVal [Name] As String, ByVal [NCHRP2007Option] As Integer, ByVal [NCHRP2007Latitude] As Double, ByVal [NCHRP2007Longitude] As Double, ByVal [NCHRP2007ZipCode] As String, ByVal [NCHRP2007Ss] As Double, ByVal [NCHRP2007S1] As Double, ByVal [NCHRP2007SiteClass] As Integer, ByVal [NCHRP2007Fa] As Double, ByVal [NCHRP2007Fv] As Double, ByVal [DampRatio] As Double) As Integer Implements cFunctionRS.SetNCHRP2007
        Return ObjInner.SetNCHRP2007([Name], [NCHRP2007Option], [NCHRP2007Latitude], [NCHRP2007Longitude], [NCHRP2007ZipCode], [NCHRP2007Ss], [NCHRP2007S1], [NCHRP2007SiteClass], [NCHRP2007Fa], [NCHRP2007Fv], [DampRatio])
    End Function
    ''' <summary>
    ''' Same parameter layout as the NTC2008 pair, forwarded to the 2018 inner member. Editing one
    ''' pair does not update the other.
    ''' </summary>
    Private Function GetNTC2018(ByVal [Name] As String, ByRef [ParamsOption] As Integer, ByRef [Latitude] As Double, ByRef [Longitude] As Double, ByRef [Island] As Integer, ByRef [LimitState] As Integer, ByRef [UsageClass] As Integer, ByRef [NomLife] As Double, ByRef [PeakAccel] As Double, ByRef [F0] As Double, ByRef [Tcs] As Double, ByRef [SpecType] As Integer, ByRef [SoilType] As Integer, ByRef [Topography] As Integer, ByRef [hRatio] As Double, ByRef [Damping] As Double, ByRef [q] As Double) As Integer Implements cFunctionRS.GetNTC2018
        ' The seventeen arguments follow the NTC2008 order, ending with Damping and then q.
        Return ObjInner.GetNTC2018([Name], [ParamsOption], [Latitude], [Longitude], [Island], [LimitState], [UsageClass], [NomLife], [PeakAccel], [F0], [Tcs], [SpecType], [SoilType], [Topography], [hRatio], [Damping], [q])
    End Function
    ''' <summary>
    ''' This is the ByVal mirror of GetNTC2018. Every parameter after Name is passed by value, so
    ''' the caller's variables are left untouched.
    ''' </summary>
    Private Function SetNTC2018(ByVal [Name] As String, ByVal [ParamsOption] As Integer, ByVal [Latitude] As Double, ByVal [Longitude] As Double, ByVal [Island] As Integer, ByVal [LimitState] As Integer, ByVal [UsageClass] As Integer, ByVal [NomLife] As Double, ByVal [PeakAccel] As Double, ByVal [F0] As Double, ByVal [Tcs] As Double, ByVal [SpecType] As Integer, ByVal [SoilType] As Integer, ByVal [Topography] As Integer, ByVal [hRatio] As Double, ByVal [Damping] As Double, ByVal [q] As Double) As Integer Implements cFunctionRS.SetNTC2018
        Return ObjInner.SetNTC2018([Name], [ParamsOption], [Latitude], [Longitude], [Island], [LimitState], [UsageClass], [NomLife], [PeakAccel], [F0], [Tcs], [SpecType], [SoilType], [Topography], [hRatio], [Damping], [q])
    End Function

    ''' <summary>
    ''' Wraps an existing object. What the base class does with it is decided in cWrapper.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        ' When the argument's static type is String, overload resolution picks the channel-name
        ' constructor instead of this one, because String is the closer match. Only a string held
        ' in an Object variable reaches this overload.
        MyBase.New(objInner)
    End Sub
    ''' <summary>
    ''' Builds the wrapper from a channel name instead of an object. Both constructors only hand
    ''' their argument to cWrapper.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        MyBase.New(channelName)
    End Sub

    ' Pass-through of the members the newer edition adds (as the bridge API's wrapper).
    Private Function cFunctionRS_GetJTGT2231012020(ByVal Name As String,  ByRef PeakAccel As Double,  ByRef Tg As Double,  ByRef Ci As Double,  ByRef Cs As Double,  ByRef DampRatio As Double) As Integer Implements cFunctionRS.GetJTGT2231012020
        ' Unlike GetJTGB022013, there is no Direction parameter. PeakAccel comes right after Name,
        ' followed by Tg, Ci, Cs and DampRatio.
        Return ObjInner.GetJTGT2231012020(Name, PeakAccel, Tg, Ci, Cs, DampRatio)
    End Function
    ''' <summary>
    ''' There are nine arguments: two Integer codes, three Doubles, a Boolean and a Double, then
    ''' DampRatio. TSite is forwarded whatever ConsiderTSite holds.
    ''' </summary>
    Private Function cFunctionRS_GetNZS11702004_1(ByVal Name As String,  ByRef NZS2004SpectrumType As Integer,  ByRef NZS2004SiteClass As Integer,  ByRef NZS2004Z As Double,  ByRef NZS2004R As Double,  ByRef NZS2004Dist As Double,  ByRef NZS2004ConsiderTSite As Boolean,  ByRef NZS2004TSite As Double,  ByRef DampRatio As Double) As Integer Implements cFunctionRS.GetNZS11702004_1
        ' The argument names are not bracketed here, unlike the members above. Brackets only let
        ' reserved words serve as names, so they make no difference for these.
        Return ObjInner.GetNZS11702004_1(Name, NZS2004SpectrumType, NZS2004SiteClass, NZS2004Z, NZS2004R, NZS2004Dist, NZS2004ConsiderTSite, NZS2004TSite, DampRatio)
    End Function
    ''' <summary>
    ''' This is the ByVal mirror of GetJTGT2231012020: five Doubles after Name, with no Direction
    ''' code.
    ''' </summary>
    Private Function cFunctionRS_SetJTGT2231012020(ByVal Name As String,  ByVal PeakAccel As Double,  ByVal Tg As Double,  ByVal Ci As Double,  ByVal Cs As Double,  ByVal DampRatio As Double) As Integer Implements cFunctionRS.SetJTGT2231012020
        Return ObjInner.SetJTGT2231012020(Name, PeakAccel, Tg, Ci, Cs, DampRatio)
    End Function
    ''' <summary>
    ''' SpectrumType comes before SiteClass. An argument list written for SetNZS11702004 would shift
    ''' by one position if reused here, and it would also lack ConsiderTSite and TSite.
    ''' </summary>
    Private Function cFunctionRS_SetNZS11702004_1(ByVal Name As String,  ByVal NZS2004SpectrumType As Integer,  ByVal NZS2004SiteClass As Integer,  ByVal NZS2004Z As Double,  ByVal NZS2004R As Double,  ByVal NZS2004Dist As Double,  ByVal NZS2004ConsiderTSite As Boolean,  ByVal NZS2004TSite As Double,  ByVal DampRatio As Double) As Integer Implements cFunctionRS.SetNZS11702004_1
        Return ObjInner.SetNZS11702004_1(Name, NZS2004SpectrumType, NZS2004SiteClass, NZS2004Z, NZS2004R, NZS2004Dist, NZS2004ConsiderTSite, NZS2004TSite, DampRatio)
    End Function
End Class
