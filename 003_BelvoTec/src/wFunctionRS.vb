Option Strict On
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Adapter that forwards each cFunctionRS call to the engine object held as ObjInner and returns
''' its result unchanged. Every member is Private, so callers can reach these methods only through a
''' cFunctionRS reference, never through wFunctionRS itself. The only status code this layer
''' produces on its own is -99, returned when CheckVersionMethod reports that a call must not be
''' forwarded.
''' </summary>
Friend Class wFunctionRS
    Inherits cWrapper(Of cFunctionRS)
    Implements cFunctionRS

    ''' <summary>
    ''' Reads back the NTC2008 parameters of the named function into the ByRef arguments. It is one
    ''' of the two pairs in this class guarded by a version check before forwarding.
    ''' </summary>
    Private Function GetNTC2008(ByVal Name As String, _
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
                               ByRef q As Double) As Integer _
                               Implements cFunctionRS.GetNTC2008

        ' This guard must come before the engine call. When it returns True, the method exits
        ' before ObjInner is touched, so none of the ByRef arguments are written. A caller that
        ' gets -99 still holds the values it passed in, not engine data, and must check the return
        ' code before reading them.
        If CheckVersionMethod(0, 0, 0, 1.023, 1.023) Then
            ' -99 is the only code this adapter produces itself. Every other return value comes
            ' from the engine.
            Return -99
        End If
        ' The arguments are forwarded in interface order. The engine call is matched by position,
        ' so swapping two same-typed arguments such as Latitude and Longitude would compile and
        ' still send the wrong values.
        GetNTC2008 = ObjInner.GetNTC2008(Name, ParamsOption, Latitude, Longitude, Island, LimitState, UsageClass, NomLife, PeakAccel, F0, Tcs, SpecType, SoilType, Topography, hRatio, Damping, q)

    End Function

    ''' <summary>
    ''' Writes the NTC2008 parameters of the named function. It uses the same version-check
    ''' arguments as GetNTC2008. If the check values are changed in one method and not the other, a
    ''' caller could set values it cannot read back, or read values it cannot set.
    ''' </summary>
    Private Function SetNTC2008(ByVal Name As String, _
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
                               ByVal q As Double) As Integer _
                               Implements cFunctionRS.SetNTC2008

        ' When this returns True, nothing reaches the engine and the named function is left as it
        ' was. The caller sees only -99.
        If CheckVersionMethod(0, 0, 0, 1.023, 1.023) Then
            ' The Return ends the method at once. Without it, execution would fall through to the
            ' engine call below, the engine's status would overwrite the -99, and the guarded
            ' write would run anyway.
            Return -99
        End If
        ' All seventeen values are passed by value, so the engine cannot change the caller's
        ' variables through this call.
        SetNTC2008 = ObjInner.SetNTC2008(Name, ParamsOption, Latitude, Longitude, Island, LimitState, UsageClass, NomLife, PeakAccel, F0, Tcs, SpecType, SoilType, Topography, hRatio, Damping, q)

    End Function

    ''' <summary>
    ''' Has the same parameter list as GetNTC2008 but no version check. The call always reaches the
    ''' engine, and any failure code comes from the engine, not from this adapter.
    ''' </summary>
    Private Function GetNTC2018(ByVal Name As String, _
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
                               ByRef q As Double) As Integer _
                               Implements cFunctionRS.GetNTC2018

        ' The return value is the engine's own status, passed through as is.
        GetNTC2018 = ObjInner.GetNTC2018(Name, ParamsOption, Latitude, Longitude, Island, LimitState, UsageClass, NomLife, PeakAccel, F0, Tcs, SpecType, SoilType, Topography, hRatio, Damping, q)

    End Function

    ''' <summary>
    ''' Has no version check, unlike SetNTC2008. The call is always forwarded, whatever version the
    ''' wrapper was built with.
    ''' </summary>
    Private Function SetNTC2018(ByVal Name As String, _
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
                               ByVal q As Double) As Integer _
                               Implements cFunctionRS.SetNTC2018

        ' This sends the same argument list as SetNTC2008 but names SetNTC2018 on the engine. A
        ' line copied between the two pairs must also have its member name changed, or the wrong
        ' form would be written with no compile error.
        SetNTC2018 = ObjInner.SetNTC2018(Name, ParamsOption, Latitude, Longitude, Island, LimitState, UsageClass, NomLife, PeakAccel, F0, Tcs, SpecType, SoilType, Topography, hRatio, Damping, q)

    End Function

    ''' <summary>
    ''' This and the Get methods that follow all use the same pattern. Name goes in by value. Every
    ''' other argument is ByRef, so the engine writes the stored values straight into the caller's
    ''' variables. The return value is the engine's status.
    ''' </summary>
    Private Function GetAS11702007(ByVal Name As String, _
                                  ByRef AS2007SiteClass As Integer, _
                                  ByRef AS2007Kp As Double, _
                                  ByRef AS2007Z As Double, _
                                  ByRef AS2007Sp As Double, _
                                  ByRef AS2007Mu As Double, _
                                  ByRef DampRatio As Double) As Integer _
                                  Implements cFunctionRS.GetAS11702007
        ' The six outputs follow Name in declaration order. AS2007SiteClass is the only Integer,
        ' so under Option Strict a swap between it and a Double fails to compile. A swap between
        ' two Doubles, such as AS2007Kp and AS2007Z, would not be caught.
        GetAS11702007 = ObjInner.GetAS11702007(Name, AS2007SiteClass, AS2007Kp, AS2007Z, AS2007Sp, AS2007Mu, DampRatio)
    End Function

    ''' <summary>
    ''' Reads the BOCA96 values for Name. All five outputs are Double, BOCA96S and BOCA96R included,
    ''' unlike the Integer S values of methods such as GetUBC94. Type checking therefore gives no
    ''' help if two of them are reordered.
    ''' </summary>
    Private Function GetBOCA96(ByVal Name As String, _
                              ByRef BOCA96Aa As Double, _
                              ByRef BOCA96Av As Double, _
                              ByRef BOCA96S As Double, _
                              ByRef BOCA96R As Double, _
                              ByRef DampRatio As Double) As Integer _
                              Implements cFunctionRS.GetBOCA96
        ' After the call, the four BOCA96 values and DampRatio hold what the engine wrote through
        ' the ByRef chain. The returned Integer is the engine's status and should be checked
        ' before those values are used.
        GetBOCA96 = ObjInner.GetBOCA96(Name, BOCA96Aa, BOCA96Av, BOCA96S, BOCA96R, DampRatio)
    End Function

    ''' <summary>
    ''' The parameters keep the JGJ32002 prefix, as in GetChinese2002. The two methods pass the same
    ''' shape of data and differ only in which engine member they call.
    ''' </summary>
    Private Function GetChinese2010(ByVal Name As String, _
                                   ByRef JGJ32002AlphaMax As Double, _
                                   ByRef JGJ32002SI As Integer, _
                                   ByRef JGJ32002Tg As Double, _
                                   ByRef JGJ32002PTDF As Double, _
                                   ByRef DampRatio As Double) As Integer _
                                   Implements cFunctionRS.GetChinese2010
        ' This names GetChinese2010 on the engine even though every argument matches
        ' GetChinese2002. JGJ32002SI is the only Integer among the five outputs; the rest are
        ' Double.
        GetChinese2010 = ObjInner.GetChinese2010(Name, JGJ32002AlphaMax, JGJ32002SI, JGJ32002Tg, JGJ32002PTDF, DampRatio)
    End Function

    ''' <summary>
    ''' Reads four values: the Integer Direction, then PeakAccel, Tg and DampRatio as Double.
    ''' GetJTGB022013 starts with the same Direction, PeakAccel and Tg and adds Ci and Cs before
    ''' DampRatio.
    ''' </summary>
    Private Function GetCJJ1662011(ByVal Name As String, _
                                  ByRef Direction As Integer, _
                                  ByRef PeakAccel As Double, _
                                  ByRef Tg As Double, _
                                  ByRef DampRatio As Double) As Integer _
                                  Implements cFunctionRS.GetCJJ1662011
        ' Direction comes first after Name and lines up with the engine's Integer slot. The three
        ' Doubles after it can be told apart only by position.
        GetCJJ1662011 = ObjInner.GetCJJ1662011(Name, Direction, PeakAccel, Tg, DampRatio)
    End Function

    ''' <summary>
    ''' The soil argument EuroCode8S is an Integer here, while most other factors in this method are
    ''' Double. Keep that type in line with the interface and the engine signature.
    ''' </summary>
    Private Function GetEuroCode8(ByVal Name As String, _
                                     ByRef EuroCode8Ag As Double, _
                                     ByRef EuroCode8S As Integer, _
                                     ByRef EuroCode8N As Double, _
                                     ByRef DampRatio As Double) As Integer _
                                     Implements cFunctionRS.GetEuroCode8
        ' The order Ag, S, N, DampRatio follows the declaration. Because EuroCode8S is the only
        ' Integer, moving it out of place breaks compilation. A swap of EuroCode8Ag and EuroCode8N
        ' would compile and put each value in the other's variable.
        GetEuroCode8 = ObjInner.GetEuroCode8(Name, EuroCode8Ag, EuroCode8S, EuroCode8N, DampRatio)
    End Function

    ''' <summary>
    ''' Reads the shorter EURO2004 form: two Integer codes, ground type first and spectrum type
    ''' second, then EURO2004Ag, EURO2004Beta, EURO2004Q and DampRatio as Double.
    ''' </summary>
    Private Function GetEurocode82004(ByVal Name As String, _
                                     ByRef EURO2004GroundType As Integer, _
                                     ByRef EURO2004SpectrumType As Integer, _
                                     ByRef EURO2004Ag As Double, _
                                     ByRef EURO2004Beta As Double, _
                                     ByRef EURO2004Q As Double, _
                                     ByRef DampRatio As Double) As Integer _
                                     Implements cFunctionRS.GetEurocode82004

        ' The line continuation only wraps the call. The six outputs still follow Name in
        ' declaration order, with both Integer codes ahead of the four Doubles.
        GetEurocode82004 = ObjInner.GetEurocode82004(Name, EURO2004GroundType, EURO2004SpectrumType, EURO2004Ag, _
                                                     EURO2004Beta, EURO2004Q, DampRatio)

    End Function

    ''' <summary>
    ''' The _1 form carries thirteen values, against five in GetEurocode82004. The two methods are
    ''' separate engine members, so one cannot stand in for the other.
    ''' </summary>
    Private Function GetEurocode82004_1(ByVal Name As String, _
                                       ByRef EURO2004Country As Integer, _
                                       ByRef EURO2004Direction As Integer, _
                                       ByRef EURO2004SpectrumType As Integer, _
                                       ByRef EURO2004GroundType As Integer, _
                                       ByRef EURO2004Ag As Double, _
                                       ByRef EURO2004S As Double, _
                                       ByRef EURO2004AvgOverAg As Double, _
                                       ByRef EURO2004Tb As Double, _
                                       ByRef EURO2004Tc As Double, _
                                       ByRef EURO2004Td As Double, _
                                       ByRef EURO2004Beta As Double, _
                                       ByRef EURO2004Q As Double, _
                                       ByRef DampRatio As Double) As Integer _
                                       Implements cFunctionRS.GetEurocode82004_1

        ' The order differs from GetEurocode82004. Here SpectrumType is third and GroundType
        ' fourth, after Country and Direction, so arguments cannot be copied across from the
        ' shorter call in the same order.
        GetEurocode82004_1 = ObjInner.GetEurocode82004_1(Name, EURO2004Country, EURO2004Direction, EURO2004SpectrumType, EURO2004GroundType, _
                                                         EURO2004Ag, EURO2004S, EURO2004AvgOverAg, EURO2004Tb, _
                                                         EURO2004Tc, EURO2004Td, EURO2004Beta, EURO2004Q, DampRatio)

    End Function

    ''' <summary>
    ''' FileName comes back ByRef as a String, along with the header-line count and ValueType. The
    ''' interface gives no default for ValueType here, unlike SetFromFile.
    ''' </summary>
    Private Function GetFromFile(ByVal Name As String, _
                                ByRef FileName As String, _
                                ByRef HeadLines As Integer, _
                                ByRef DampRatio As Double, _
                                ByRef ValueType As Integer) As Integer _
                                Implements cFunctionRS.GetFromFile
        ' FileName is a ByRef String, so the engine's result replaces the caller's reference. If a
        ' caller passes an expression such as a literal instead of a variable, VB passes a
        ' temporary and the returned file name is lost. The same holds for HeadLines and the other
        ' outputs.
        GetFromFile = ObjInner.GetFromFile(Name, FileName, HeadLines, DampRatio, ValueType)
    End Function

    ''' <summary>
    ''' Reads the shortest IBC form: Ss, S1 and DampRatio, all Double. It has none of the option,
    ''' location, ZipCode or site-class values that the 2006, 2009 and 2012 forms carry.
    ''' </summary>
    Private Function GetIBC2003(ByVal Name As String, _
                               ByRef Ss As Double, _
                               ByRef S1 As Double, _
                               ByRef DampRatio As Double) As Integer _
                               Implements cFunctionRS.GetIBC2003
        ' Three outputs follow Name, with Ss before S1. Both are Double, so only their position
        ' tells the engine which is which.
        GetIBC2003 = ObjInner.GetIBC2003(Name, Ss, S1, DampRatio)
    End Function

    ''' <summary>
    ''' ZipCode is a ByRef String, so the engine can hand back a different string instance, not just
    ''' change values in place. The three IBC methods (2006, 2009 and 2012) share this eleven-value
    ''' layout.
    ''' </summary>
    Private Function GetIBC2006(ByVal Name As String, _
                               ByRef IBC2006Option As Integer, _
                               ByRef Latitude As Double, _
                               ByRef Longitude As Double, _
                               ByRef ZipCode As String, _
                               ByRef Ss As Double, _
                               ByRef S1 As Double, _
                               ByRef Tl As Double, _
                               ByRef SiteClass As Integer, _
                               ByRef Fa As Double, _
                               ByRef Fv As Double, _
                               ByRef DampRatio As Double) As Integer _
                               Implements cFunctionRS.GetIBC2006
        ' ZipCode sits fifth, between Longitude and Ss. As the only String it cannot be swapped
        ' with a numeric argument without a compile error. Latitude and Longitude, both Double,
        ' could be swapped without one.
        GetIBC2006 = ObjInner.GetIBC2006(Name, IBC2006Option, Latitude, Longitude, ZipCode, Ss, S1, Tl, SiteClass, Fa, Fv, DampRatio)
    End Function

    ''' <summary>
    ''' Reads the IBC2009 form, with the same eleven outputs, types and order as GetIBC2006. Only
    ''' the option parameter's name and the engine member differ.
    ''' </summary>
    Private Function GetIBC2009(ByVal Name As String, _
                               ByRef IBC2009Option As Integer, _
                               ByRef Latitude As Double, _
                               ByRef Longitude As Double, _
                               ByRef ZipCode As String, _
                               ByRef Ss As Double, _
                               ByRef S1 As Double, _
                               ByRef Tl As Double, _
                               ByRef SiteClass As Integer, _
                               ByRef Fa As Double, _
                               ByRef Fv As Double, _
                               ByRef DampRatio As Double) As Integer _
                               Implements cFunctionRS.GetIBC2009
        ' This must name GetIBC2009. A line copied from GetIBC2006 that kept the old member name
        ' would still compile, since the signatures match, and would read the 2006 data instead.
        GetIBC2009 = ObjInner.GetIBC2009(Name, IBC2009Option, Latitude, Longitude, ZipCode, Ss, S1, Tl, SiteClass, Fa, Fv, DampRatio)
    End Function

    ''' <summary>
    ''' Reads the IBC2012 form. Its eleven outputs match GetIBC2006 and GetIBC2009 in type and
    ''' order, so the same caller variables can be reused across all three.
    ''' </summary>
    Private Function GetIBC2012(ByVal Name As String, _
                               ByRef IBC2012Option As Integer, _
                               ByRef Latitude As Double, _
                               ByRef Longitude As Double, _
                               ByRef ZipCode As String, _
                               ByRef Ss As Double, _
                               ByRef S1 As Double, _
                               ByRef Tl As Double, _
                               ByRef SiteClass As Integer, _
                               ByRef Fa As Double, _
                               ByRef Fv As Double, _
                               ByRef DampRatio As Double) As Integer _
                               Implements cFunctionRS.GetIBC2012
        ' Counting Name as first, the two Integers are the option, second, and SiteClass, ninth.
        ' ZipCode, fifth, is the String, and every other output is Double.
        GetIBC2012 = ObjInner.GetIBC2012(Name, IBC2012Option, Latitude, Longitude, ZipCode, Ss, S1, Tl, SiteClass, Fa, Fv, DampRatio)
    End Function

    ''' <summary>
    ''' INZ is a Double and INS an Integer. The names differ by one letter, so the types are the
    ''' surer guide when editing this pair.
    ''' </summary>
    Private Function GetIS18932002(ByVal Name As String, _
                                  ByRef INZ As Double, _
                                  ByRef INS As Integer, _
                                  ByRef DampRatio As Double) As Integer _
                                  Implements cFunctionRS.GetIS18932002
        ' Name is followed by three outputs in Double, Integer, Double order, the same order
        ' GetUBC94 and GetNZS42031992 use.
        GetIS18932002 = ObjInner.GetIS18932002(Name, INZ, INS, DampRatio)
    End Function


    ''' <summary>
    ''' Reads five outputs. ItalSoilType is the only Integer and sits second; ItalAg, ItalQ,
    ''' ItalLevel and DampRatio are Double.
    ''' </summary>
    Private Function GetItalian3274(ByVal Name As String, _
                                   ByRef ItalAg As Double, _
                                   ByRef ItalSoilType As Integer, _
                                   ByRef ItalQ As Double, _
                                   ByRef ItalLevel As Double, _
                                   ByRef DampRatio As Double) As Integer _
                                   Implements cFunctionRS.GetItalian3274
        ' A swap between ItalQ and ItalLevel would compile because both are Double, so the order
        ' here must match the declaration exactly.
        GetItalian3274 = ObjInner.GetItalian3274(Name, ItalAg, ItalSoilType, ItalQ, ItalLevel, DampRatio)
    End Function

    ''' <summary>
    ''' Reads six outputs, starting with the Integer Direction. GetJTGT2231012020 carries the same
    ''' PeakAccel, Tg, Ci, Cs and DampRatio without Direction and, unlike this method, is guarded by
    ''' CheckVersionMethod.
    ''' </summary>
    Private Function GetJTGB022013(ByVal Name As String, _
                                  ByRef Direction As Integer, _
                                  ByRef PeakAccel As Double, _
                                  ByRef Tg As Double, _
                                  ByRef Ci As Double, _
                                  ByRef Cs As Double, _
                                  ByRef DampRatio As Double) As Integer _
                                  Implements cFunctionRS.GetJTGB022013
        ' No guard comes first, so the engine is always called. The return value is whatever
        ' status the engine gives and is never a -99 produced by this adapter.
        GetJTGB022013 = ObjInner.GetJTGB022013(Name, Direction, PeakAccel, Tg, Ci, Cs, DampRatio)
    End Function

    ''' <summary>
    ''' Guarded by its own version-check arguments, which differ from those used for NTC2008.
    ''' GetJTGT2231012020 and SetJTGT2231012020 use the same values, and the two should stay
    ''' matched.
    ''' </summary>
    Private Function GetJTGT2231012020(ByVal Name As String, _
                                      ByRef PeakAccel As Double, _
                                      ByRef Tg As Double, _
                                      ByRef Ci As Double, _
                                      ByRef Cs As Double, _
                                      ByRef DampRatio As Double) As Integer _
                                      Implements cFunctionRS.GetJTGT2231012020
        ' If this returns True, the method exits with -99 before the engine is called. PeakAccel,
        ' Tg, Ci, Cs and DampRatio keep whatever the caller passed in.
        If CheckVersionMethod(1.016, 1.016, 1.016, 0, 0) Then
            ' This is the same -99 that the NTC2008 pair returns. From the value alone, a caller
            ' cannot tell which guard refused the call, only that the engine was not reached.
            Return -99
        End If
        ' This line runs only when the version check has passed. The result is the engine's
        ' status.
        GetJTGT2231012020 = ObjInner.GetJTGT2231012020(Name, PeakAccel, Tg, Ci, Cs, DampRatio)
    End Function

    ''' <summary>
    ''' Reads nine outputs: PGA, the four spectral values S02, S05, S1 and S2, the Integer
    ''' SiteClass, then Fa, Fv and DampRatio. All of them are Double except SiteClass.
    ''' </summary>
    Private Function GetNBCC2005(ByVal Name As String, _
                                ByRef PGA As Double, _
                                ByRef S02 As Double, _
                                ByRef S05 As Double, _
                                ByRef S1 As Double, _
                                ByRef S2 As Double, _
                                ByRef SiteClass As Integer, _
                                ByRef Fa As Double, _
                                ByRef Fv As Double, _
                                ByRef DampRatio As Double) As Integer _
                                Implements cFunctionRS.GetNBCC2005
        ' SiteClass is the seventh argument counting Name. Moving it changes the type at that slot
        ' and fails to compile, whereas a swap among S02 to S2 would compile.
        GetNBCC2005 = ObjInner.GetNBCC2005(Name, PGA, S02, S05, S1, S2, SiteClass, Fa, Fv, DampRatio)
    End Function

    ''' <summary>
    ''' Reads the NBCC2010 form. It has the same nine outputs, types and order as GetNBCC2005 but
    ''' calls a separate engine member.
    ''' </summary>
    Private Function GetNBCC2010(ByVal Name As String, _
                                ByRef PGA As Double, _
                                ByRef S02 As Double, _
                                ByRef S05 As Double, _
                                ByRef S1 As Double, _
                                ByRef S2 As Double, _
                                ByRef SiteClass As Integer, _
                                ByRef Fa As Double, _
                                ByRef Fv As Double, _
                                ByRef DampRatio As Double) As Integer _
                                Implements cFunctionRS.GetNBCC2010
        ' This must name GetNBCC2010. The 2005 call has an identical argument list, so a wrong
        ' name would compile and read the other form.
        GetNBCC2010 = ObjInner.GetNBCC2010(Name, PGA, S02, S05, S1, S2, SiteClass, Fa, Fv, DampRatio)
    End Function

    ''' <summary>
    ''' The 2015 form adds the S5 and S10 spectral values and six per-period factors, where the 2005
    ''' and 2010 forms have two (Fa and Fv). The argument order must follow the interface exactly.
    ''' </summary>
    Private Function GetNBCC2015(ByVal Name As String, _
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
                                ByRef DampRatio As Double) As Integer _
                                Implements cFunctionRS.GetNBCC2015
        ' Counting Name, there are sixteen arguments. SiteClass is ninth, after S10 and before
        ' F02, and is the only Integer, so the factors F02 to F10 follow it in the same suffix
        ' order as S02 to S10 before it.
        GetNBCC2015 = ObjInner.GetNBCC2015(Name, PGA, S02, S05, S1, S2, S5, S10, SiteClass, F02, F05, F1, F2, F5, F10, DampRatio)
    End Function

    ''' <summary>
    ''' Za and Zv are Integers, while Zvr is a Double. Pass them as declared, because Option Strict
    ''' On rejects narrowing conversions that are not explicit.
    ''' </summary>
    Private Function GetNBCC95(ByVal Name As String, _
                              ByRef Zvr As Double, _
                              ByRef Za As Integer, _
                              ByRef Zv As Integer, _
                              ByRef DampRatio As Double) As Integer _
                              Implements cFunctionRS.GetNBCC95
        ' Zvr, the Double, comes first, then the Integers Za and Zv. Swapping Zvr with Za fails
        ' under Option Strict, but swapping Za with Zv compiles and reverses the two.
        GetNBCC95 = ObjInner.GetNBCC95(Name, Zvr, Za, Zv, DampRatio)
    End Function

    ''' <summary>
    ''' Reads NEHRP97Ss, NEHRP97S1 and DampRatio, all Double. This is the same shape as GetIBC2003
    ''' but a different engine member, so the two calls cannot be exchanged.
    ''' </summary>
    Private Function GetNEHRP97(ByVal Name As String, _
                               ByRef NEHRP97Ss As Double, _
                               ByRef NEHRP97S1 As Double, _
                               ByRef DampRatio As Double) As Integer _
                               Implements cFunctionRS.GetNEHRP97
        ' All three outputs are Double, so position alone decides which value lands in NEHRP97Ss
        ' and which in NEHRP97S1.
        GetNEHRP97 = ObjInner.GetNEHRP97(Name, NEHRP97Ss, NEHRP97S1, DampRatio)
    End Function

    ''' <summary>
    ''' Reads the Integer site class first, then NZS2004Z, NZS2004R, NZS2004Dist and DampRatio as
    ''' Double. GetNZS11702004_1 puts a spectrum type ahead of these and adds ConsiderTSite and
    ''' TSite before DampRatio.
    ''' </summary>
    Private Function GetNZS11702004(ByVal Name As String, _
                                   ByRef NZS2004SiteClass As Integer, _
                                   ByRef NZS2004Z As Double, _
                                   ByRef NZS2004R As Double, _
                                   ByRef NZS2004Dist As Double, _
                                   ByRef DampRatio As Double) As Integer _
                                   Implements cFunctionRS.GetNZS11702004
        ' A caller moving to the _1 form must supply three more variables, and SiteClass moves
        ' from second to third position counting Name.
        GetNZS11702004 = ObjInner.GetNZS11702004(Name, NZS2004SiteClass, NZS2004Z, NZS2004R, NZS2004Dist, DampRatio)
    End Function

    ''' <summary>
    ''' NZS2004ConsiderTSite is a Boolean that comes back alongside NZS2004TSite. Read the two
    ''' together.
    ''' </summary>
    Private Function GetNZS11702004_1(ByVal Name As String, _
                                     ByRef NZS2004SpectrumType As Integer, _
                                     ByRef NZS2004SiteClass As Integer, _
                                     ByRef NZS2004Z As Double, _
                                     ByRef NZS2004R As Double, _
                                     ByRef NZS2004Dist As Double, _
                                     ByRef NZS2004ConsiderTSite As Boolean, _
                                     ByRef NZS2004TSite As Double, _
                                     ByRef DampRatio As Double) As Integer _
                                     Implements cFunctionRS.GetNZS11702004_1
        ' NZS2004ConsiderTSite is passed ByRef as a Boolean, so the caller must supply a Boolean
        ' variable. An Integer flag would need conversions that Option Strict On does not allow
        ' implicitly.
        GetNZS11702004_1 = ObjInner.GetNZS11702004_1(Name, NZS2004SpectrumType, NZS2004SiteClass, NZS2004Z, _
                                                     NZS2004R, NZS2004Dist, NZS2004ConsiderTSite, NZS2004TSite, _
                                                     DampRatio)
    End Function

    ''' <summary>
    ''' Reads NZS4203SF as Double, NZS4203S as Integer, then DampRatio. This is the same Double,
    ''' Integer, Double pattern as GetUBC94.
    ''' </summary>
    Private Function GetNZS42031992(ByVal Name As String, _
                                   ByRef NZS4203SF As Double, _
                                   ByRef NZS4203S As Integer, _
                                   ByRef DampRatio As Double) As Integer _
                                   Implements cFunctionRS.GetNZS42031992
        ' The first two outputs differ in type, so reversing them here is a compile error rather
        ' than a silent swap.
        GetNZS42031992 = ObjInner.GetNZS42031992(Name, NZS4203SF, NZS4203S, DampRatio)
    End Function

    ''' <summary>
    ''' NonlinearSoil comes back as a Boolean together with ASoil.
    ''' </summary>
    Private Function GetSP14133302014(ByVal Name As String, _
                                     ByRef Direction As Integer, _
                                     ByRef Seismicity As Integer, _
                                     ByRef SoilCat As Integer, _
                                     ByRef K0Factor As Double, _
                                     ByRef K1Factor As Double, _
                                     ByRef KPsiFactor As Double, _
                                     ByRef NonlinearSoil As Boolean, _
                                     ByRef ASoil As Double, _
                                     ByRef DampRatio As Double) As Integer _
                                     Implements cFunctionRS.GetSP14133302014
        ' Counting Name, there are ten arguments: three Integer codes, three Double factors, the
        ' Boolean NonlinearSoil, then ASoil and DampRatio as Double. The continuation splits the
        ' call without changing that order.
        GetSP14133302014 = ObjInner.GetSP14133302014(Name, Direction, Seismicity, SoilCat, K0Factor, K1Factor, KPsiFactor, _
                                                     NonlinearSoil, ASoil, DampRatio)
    End Function

    ''' <summary>
    ''' Reads UBC94Z as Double, UBC94S as Integer, and DampRatio as Double.
    ''' </summary>
    Private Function GetUBC94(ByVal Name As String, _
                             ByRef UBC94Z As Double, _
                             ByRef UBC94S As Integer, _
                             ByRef DampRatio As Double) As Integer _
                             Implements cFunctionRS.GetUBC94
        ' Any reorder that moves UBC94S is a compile error under Option Strict. Swapping UBC94Z
        ' with DampRatio would compile because both are Double.
        GetUBC94 = ObjInner.GetUBC94(Name, UBC94Z, UBC94S, DampRatio)
    End Function

    ''' <summary>
    ''' Reads UBC97Ca, UBC97Cv and DampRatio, all Double. Unlike GetUBC94, there is no Integer
    ''' value.
    ''' </summary>
    Private Function GetUBC97(ByVal Name As String, _
                             ByRef UBC97Ca As Double, _
                             ByRef UBC97Cv As Double, _
                             ByRef DampRatio As Double) As Integer _
                             Implements cFunctionRS.GetUBC97
        ' Ca comes before Cv. With three Doubles in a row, only position keeps them apart.
        GetUBC97 = ObjInner.GetUBC97(Name, UBC97Ca, UBC97Cv, DampRatio)
    End Function

    ''' <summary>
    ''' Period and Value are ByRef arrays, so the engine can replace the caller's array variables
    ''' with its own. NumberItems is also ByRef and is written by the engine.
    ''' </summary>
    Private Function GetUser(ByVal Name As String, _
                            ByRef NumberItems As Integer, _
                            ByRef Period As Double(), _
                            ByRef Value As Double(), _
                            ByRef DampRatio As Double) As Integer _
                            Implements cFunctionRS.GetUser
        ' Period and Value go through as the caller's own variables. If the engine assigns new
        ' arrays, the caller's variables refer to them once this returns, and any arrays passed in
        ' are no longer held by those variables. NumberItems comes back the same way.
        GetUser = ObjInner.GetUser(Name, NumberItems, Period, Value, DampRatio)
    End Function

    ''' <summary>
    ''' This and the Set methods that follow all use the same pattern. Scalar values are passed by
    ''' value, and the engine's status is returned unchanged.
    ''' </summary>
    Private Function SetAS11702007(ByVal Name As String, _
                                  ByVal AS2007SiteClass As Integer, _
                                  ByVal AS2007Kp As Double, _
                                  ByVal AS2007Z As Double, _
                                  ByVal AS2007Sp As Double, _
                                  ByVal AS2007Mu As Double, _
                                  ByVal DampRatio As Double) As Integer _
                                  Implements cFunctionRS.SetAS11702007
        ' The six values go by value in the same order in which GetAS11702007 reads them, so one
        ' set of caller variables can feed this call and also receive the matching Get.
        SetAS11702007 = ObjInner.SetAS11702007(Name, AS2007SiteClass, AS2007Kp, AS2007Z, AS2007Sp, AS2007Mu, DampRatio)
    End Function

    ''' <summary>
    ''' Sets the BOCA96 values for Name from five Doubles. Each is passed by value, so the engine
    ''' works on copies and the caller's variables are unchanged after the call.
    ''' </summary>
    Private Function SetBOCA96(ByVal Name As String, _
                              ByVal BOCA96Aa As Double, _
                              ByVal BOCA96Av As Double, _
                              ByVal BOCA96S As Double, _
                              ByVal BOCA96R As Double, _
                              ByVal DampRatio As Double) As Integer _
                              Implements cFunctionRS.SetBOCA96
        ' BOCA96Aa and BOCA96Av are adjacent Doubles. Reversing them compiles and stores each
        ' value in the other's place.
        SetBOCA96 = ObjInner.SetBOCA96(Name, BOCA96Aa, BOCA96Av, BOCA96S, BOCA96R, DampRatio)
    End Function

    ''' <summary>
    ''' SetChinese2002 and SetChinese2010 take identical parameter lists. Only the engine member
    ''' they call differs, so keep each one pointing at its own member.
    ''' </summary>
    Private Function SetChinese2002(ByVal Name As String, _
                                   ByVal JGJ32002AlphaMax As Double, _
                                   ByVal JGJ32002SI As Integer, _
                                   ByVal JGJ32002Tg As Double, _
                                   ByVal JGJ32002PTDF As Double, _
                                   ByVal DampRatio As Double) As Integer _
                                   Implements cFunctionRS.SetChinese2002
        ' Forwards to SetChinese2002 on the engine. JGJ32002SI, second among the five values, is
        ' the only Integer, so a Double passed there needs an explicit conversion under Option
        ' Strict.
        SetChinese2002 = ObjInner.SetChinese2002(Name, JGJ32002AlphaMax, JGJ32002SI, JGJ32002Tg, JGJ32002PTDF, DampRatio)
    End Function

    ''' <summary>
    ''' Sets the Chinese2010 values from the same five parameters as SetChinese2002, all by value,
    ''' and returns the engine's status.
    ''' </summary>
    Private Function SetChinese2010(ByVal Name As String, _
                                   ByVal JGJ32002AlphaMax As Double, _
                                   ByVal JGJ32002SI As Integer, _
                                   ByVal JGJ32002Tg As Double, _
                                   ByVal JGJ32002PTDF As Double, _
                                   ByVal DampRatio As Double) As Integer _
                                   Implements cFunctionRS.SetChinese2010
        ' The argument lists of the two Chinese setters match, so only this member name decides
        ' which form the engine stores for Name.
        SetChinese2010 = ObjInner.SetChinese2010(Name, JGJ32002AlphaMax, JGJ32002SI, JGJ32002Tg, JGJ32002PTDF, DampRatio)
    End Function

    ''' <summary>
    ''' Sets Direction as Integer, then PeakAccel, Tg and DampRatio as Double. SetJTGB022013 takes
    ''' the same first three values and adds Ci and Cs.
    ''' </summary>
    Private Function SetCJJ1662011(ByVal Name As String, _
                                  ByVal Direction As Integer, _
                                  ByVal PeakAccel As Double, _
                                  ByVal Tg As Double, _
                                  ByVal DampRatio As Double) As Integer _
                                  Implements cFunctionRS.SetCJJ1662011
        ' Every value is passed by value, so a caller may supply literals or expressions for any
        ' of them.
        SetCJJ1662011 = ObjInner.SetCJJ1662011(Name, Direction, PeakAccel, Tg, DampRatio)
    End Function

    ''' <summary>
    ''' Sets EuroCode8Ag, the Integer EuroCode8S, EuroCode8N and DampRatio, in the same order as
    ''' GetEuroCode8.
    ''' </summary>
    Private Function SetEuroCode8(ByVal Name As String, _
                                 ByVal EuroCode8Ag As Double, _
                                 ByVal EuroCode8S As Integer, _
                                 ByVal EuroCode8N As Double, _
                                 ByVal DampRatio As Double) As Integer _
                                 Implements cFunctionRS.SetEuroCode8
        ' A Double passed for EuroCode8S must first be converted explicitly, for example with
        ' CInt, or the call will not compile under Option Strict.
        SetEuroCode8 = ObjInner.SetEuroCode8(Name, EuroCode8Ag, EuroCode8S, EuroCode8N, DampRatio)
    End Function


    ''' <summary>
    ''' Sets the shorter EURO2004 form: two Integer codes, ground type then spectrum type, followed
    ''' by four Doubles.
    ''' </summary>
    Private Function SetEurocode82004(ByVal Name As String, _
                                     ByVal EURO2004GroundType As Integer, _
                                     ByVal EURO2004SpectrumType As Integer, _
                                     ByVal EURO2004Ag As Double, _
                                     ByVal EURO2004Beta As Double, _
                                     ByVal EURO2004Q As Double, _
                                     ByVal DampRatio As Double) As Integer _
                                     Implements cFunctionRS.SetEurocode82004

        ' The order matches GetEurocode82004, so the same variables can be used to read the form
        ' back.
        SetEurocode82004 = ObjInner.SetEurocode82004(Name, EURO2004GroundType, EURO2004SpectrumType, EURO2004Ag, _
                                                     EURO2004Beta, EURO2004Q, DampRatio)

    End Function

    ''' <summary>
    ''' Sets the thirteen-value EURO2004 form. Country, Direction, SpectrumType and GroundType are
    ''' Integers and come first; the nine values after them are Double.
    ''' </summary>
    Private Function SetEurocode82004_1(ByVal Name As String, _
                                       ByVal EURO2004Country As Integer, _
                                       ByVal EURO2004Direction As Integer, _
                                       ByVal EURO2004SpectrumType As Integer, _
                                       ByVal EURO2004GroundType As Integer, _
                                       ByVal EURO2004Ag As Double, _
                                       ByVal EURO2004S As Double, _
                                       ByVal EURO2004AvgOverAg As Double, _
                                       ByVal EURO2004Tb As Double, _
                                       ByVal EURO2004Tc As Double, _
                                       ByVal EURO2004Td As Double, _
                                       ByVal EURO2004Beta As Double, _
                                       ByVal EURO2004Q As Double, _
                                       ByVal DampRatio As Double) As Integer _
                                       Implements cFunctionRS.SetEurocode82004_1

        ' Tb, Tc and Td are adjacent Doubles in the middle of the list. A reorder among them
        ' compiles, so check them against the declaration when editing.
        SetEurocode82004_1 = ObjInner.SetEurocode82004_1(Name, EURO2004Country, EURO2004Direction, EURO2004SpectrumType, EURO2004GroundType, _
                                                         EURO2004Ag, EURO2004S, EURO2004AvgOverAg, EURO2004Tb, _
                                                         EURO2004Tc, EURO2004Td, EURO2004Beta, EURO2004Q, DampRatio)

    End Function

    ''' <summary>
    ''' The default of 2 for ValueType applies only when a caller leaves the argument out. Because
    ''' this method is reached only through cFunctionRS, the default a caller actually gets is the
    ''' one declared on the interface.
    ''' </summary>
    Private Function SetFromFile(ByVal Name As String, _
                                ByVal FileName As String, _
                                ByVal HeadLines As Integer, _
                                ByVal DampRatio As Double, _
                                Optional ByVal ValueType As Integer = 2) As Integer _
                                Implements cFunctionRS.SetFromFile
        ' ValueType is always forwarded, whether it was supplied by the caller or filled in from
        ' the default.
        SetFromFile = ObjInner.SetFromFile(Name, FileName, HeadLines, DampRatio, ValueType)
    End Function

    ''' <summary>
    ''' Sets Ss, S1 and DampRatio for the IBC2003 form, all by value and all Double.
    ''' </summary>
    Private Function SetIBC2003(ByVal Name As String, _
                               ByVal Ss As Double, _
                               ByVal S1 As Double, _
                               ByVal DampRatio As Double) As Integer _
                               Implements cFunctionRS.SetIBC2003
        ' No location or site data goes out here. Those values belong to the 2006, 2009 and 2012
        ' forms.
        SetIBC2003 = ObjInner.SetIBC2003(Name, Ss, S1, DampRatio)
    End Function

    ''' <summary>
    ''' ZipCode is passed by value here, while the matching Get method passes it ByRef.
    ''' </summary>
    Private Function SetIBC2006(ByVal Name As String, _
                               ByVal IBC2006Option As Integer, _
                               ByVal Latitude As Double, _
                               ByVal Longitude As Double, _
                               ByVal ZipCode As String, _
                               ByVal Ss As Double, _
                               ByVal S1 As Double, _
                               ByVal Tl As Double, _
                               ByVal SiteClass As Integer, _
                               ByVal Fa As Double, _
                               ByVal Fv As Double, _
                               ByVal DampRatio As Double) As Integer _
                               Implements cFunctionRS.SetIBC2006

        ' ZipCode goes by value here, so a caller may pass a literal or an expression, and the
        ' engine cannot replace the caller's string variable. The continuation splits the call
        ' after Ss without changing the order.
        SetIBC2006 = ObjInner.SetIBC2006(Name, IBC2006Option, Latitude, Longitude, ZipCode, Ss, _
                                         S1, Tl, SiteClass, Fa, Fv, DampRatio)

    End Function

    ''' <summary>
    ''' Sets the IBC2009 form, with the same eleven values, types and order as SetIBC2006.
    ''' </summary>
    Private Function SetIBC2009(ByVal Name As String, _
                               ByVal IBC2009Option As Integer, _
                               ByVal Latitude As Double, _
                               ByVal Longitude As Double, _
                               ByVal ZipCode As String, _
                               ByVal Ss As Double, _
                               ByVal S1 As Double, _
                               ByVal Tl As Double, _
                               ByVal SiteClass As Integer, _
                               ByVal Fa As Double, _
                               ByVal Fv As Double, _
                               ByVal DampRatio As Double) As Integer _
                               Implements cFunctionRS.SetIBC2009

        ' This names SetIBC2009. Because the argument lists are identical, the member name alone
        ' picks the form that is stored.
        SetIBC2009 = ObjInner.SetIBC2009(Name, IBC2009Option, Latitude, Longitude, ZipCode, Ss, _
                                         S1, Tl, SiteClass, Fa, Fv, DampRatio)

    End Function

    ''' <summary>
    ''' Sets the IBC2012 form, with the same layout as SetIBC2006 and SetIBC2009.
    ''' </summary>
    Private Function SetIBC2012(ByVal Name As String, _
                               ByVal IBC2012Option As Integer, _
                               ByVal Latitude As Double, _
                               ByVal Longitude As Double, _
                               ByVal ZipCode As String, _
                               ByVal Ss As Double, _
                               ByVal S1 As Double, _
                               ByVal Tl As Double, _
                               ByVal SiteClass As Integer, _
                               ByVal Fa As Double, _
                               ByVal Fv As Double, _
                               ByVal DampRatio As Double) As Integer _
                               Implements cFunctionRS.SetIBC2012

        ' Counting Name, IBC2012Option is second and SiteClass ninth, and both take Integers.
        ' ZipCode takes a String, and the coordinates and spectral values take Doubles.
        SetIBC2012 = ObjInner.SetIBC2012(Name, IBC2012Option, Latitude, Longitude, ZipCode, Ss, _
                                         S1, Tl, SiteClass, Fa, Fv, DampRatio)

    End Function

    ''' <summary>
    ''' Sets INZ as Double and INS as Integer, then DampRatio.
    ''' </summary>
    Private Function SetIS18932002(ByVal Name As String, _
                                  ByVal INZ As Double, _
                                  ByVal INS As Integer, _
                                  ByVal DampRatio As Double) As Integer _
                                  Implements cFunctionRS.SetIS18932002
        ' The Integer INS sits between two Doubles, so a Double variable passed for it fails to
        ' compile without a conversion.
        SetIS18932002 = ObjInner.SetIS18932002(Name, INZ, INS, DampRatio)
    End Function

    ''' <summary>
    ''' Sets five values in the same order as GetItalian3274, with ItalSoilType as the only Integer.
    ''' </summary>
    Private Function SetItalian3274(ByVal Name As String, _
                                   ByVal ItalAg As Double, _
                                   ByVal ItalSoilType As Integer, _
                                   ByVal ItalQ As Double, _
                                   ByVal ItalLevel As Double, _
                                   ByVal DampRatio As Double) As Integer _
                                   Implements cFunctionRS.SetItalian3274
        ' ItalQ and ItalLevel are adjacent and both Double, so only their position tells the
        ' engine which is which.
        SetItalian3274 = ObjInner.SetItalian3274(Name, ItalAg, ItalSoilType, ItalQ, ItalLevel, DampRatio)
    End Function

    ''' <summary>
    ''' Sets six values, beginning with the Integer Direction. SetJTGT2231012020 takes the same last
    ''' five values but no Direction, and it is guarded.
    ''' </summary>
    Private Function SetJTGB022013(ByVal Name As String, _
                                  ByVal Direction As Integer, _
                                  ByVal PeakAccel As Double, _
                                  ByVal Tg As Double, _
                                  ByVal Ci As Double, _
                                  ByVal Cs As Double, _
                                  ByVal DampRatio As Double) As Integer _
                                  Implements cFunctionRS.SetJTGB022013
        ' No version check is made here, so the engine's status is the only result this method can
        ' return.
        SetJTGB022013 = ObjInner.SetJTGB022013(Name, Direction, PeakAccel, Tg, Ci, Cs, DampRatio)
    End Function

    ''' <summary>
    ''' Uses the same version-check arguments as GetJTGT2231012020, so the setter and getter are
    ''' available together or not at all.
    ''' </summary>
    Private Function SetJTGT2231012020(ByVal Name As String, _
                                      ByVal PeakAccel As Double, _
                                      ByVal Tg As Double, _
                                      ByVal Ci As Double, _
                                      ByVal Cs As Double, _
                                      ByVal DampRatio As Double) As Integer _
                                      Implements cFunctionRS.SetJTGT2231012020
        ' When this returns True, the engine is not called and the function is not changed.
        If CheckVersionMethod(1.016, 1.016, 1.016, 0, 0) Then
            ' Example: if CheckVersionMethod(1.016, 1.016, 1.016, 0, 0) returns True, a
            ' SetJTGT2231012020 call returns -99. A following GetJTGT2231012020 call also returns
            ' -99 and leaves the caller's five variables as they were before the read.
            Return -99
        End If
        ' Name and five Doubles go through in declaration order. Swaps among those Doubles would
        ' compile, so their positions must be checked by hand.
        SetJTGT2231012020 = ObjInner.SetJTGT2231012020(Name, PeakAccel, Tg, Ci, Cs, DampRatio)
    End Function

    ''' <summary>
    ''' Sets nine values for the NBCC2005 form. SiteClass is the only Integer and comes after the
    ''' four spectral values.
    ''' </summary>
    Private Function SetNBCC2005(ByVal Name As String, _
                                ByVal PGA As Double, _
                                ByVal S02 As Double, _
                                ByVal S05 As Double, _
                                ByVal S1 As Double, _
                                ByVal S2 As Double, _
                                ByVal SiteClass As Integer, _
                                ByVal Fa As Double, _
                                ByVal Fv As Double, _
                                ByVal DampRatio As Double) As Integer _
                                Implements cFunctionRS.SetNBCC2005
        ' The order matches GetNBCC2005, so one set of variables can be written here and read back
        ' there.
        SetNBCC2005 = ObjInner.SetNBCC2005(Name, PGA, S02, S05, S1, S2, SiteClass, Fa, Fv, DampRatio)
    End Function

    ''' <summary>
    ''' Sets the NBCC2010 form, with the same nine values, types and order as SetNBCC2005.
    ''' </summary>
    Private Function SetNBCC2010(ByVal Name As String, _
                                ByVal PGA As Double, _
                                ByVal S02 As Double, _
                                ByVal S05 As Double, _
                                ByVal S1 As Double, _
                                ByVal S2 As Double, _
                                ByVal SiteClass As Integer, _
                                ByVal Fa As Double, _
                                ByVal Fv As Double, _
                                ByVal DampRatio As Double) As Integer _
                                Implements cFunctionRS.SetNBCC2010
        ' This calls SetNBCC2010, not SetNBCC2005. The argument lists are identical, so only this
        ' name separates the two forms.
        SetNBCC2010 = ObjInner.SetNBCC2010(Name, PGA, S02, S05, S1, S2, SiteClass, Fa, Fv, DampRatio)
    End Function

    ''' <summary>
    ''' Sets the NBCC2015 form: PGA, six spectral values from S02 to S10, the Integer SiteClass, six
    ''' factors from F02 to F10, and DampRatio.
    ''' </summary>
    Private Function SetNBCC2015(ByVal Name As String, _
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
                                ByVal DampRatio As Double) As Integer _
                                Implements cFunctionRS.SetNBCC2015
        ' There are sixteen arguments counting Name. Each S value and its F factor share a suffix,
        ' for example S05 and F05, and the suffixes run in the same order on both sides of
        ' SiteClass.
        SetNBCC2015 = ObjInner.SetNBCC2015(Name, PGA, S02, S05, S1, S2, S5, S10, SiteClass, F02, F05, F1, F2, F5, F10, DampRatio)
    End Function

    ''' <summary>
    ''' Sets Zvr as Double, Za and Zv as Integers, then DampRatio.
    ''' </summary>
    Private Function SetNBCC95(ByVal Name As String, _
                              ByVal Zvr As Double, _
                              ByVal Za As Integer, _
                              ByVal Zv As Integer, _
                              ByVal DampRatio As Double) As Integer _
                              Implements cFunctionRS.SetNBCC95
        ' Za and Zv are adjacent Integers. Reversing them compiles and stores each value in the
        ' other's place.
        SetNBCC95 = ObjInner.SetNBCC95(Name, Zvr, Za, Zv, DampRatio)
    End Function

    ''' <summary>
    ''' Sets NEHRP97Ss, NEHRP97S1 and DampRatio by value, all Double.
    ''' </summary>
    Private Function SetNEHRP97(ByVal Name As String, _
                               ByVal NEHRP97Ss As Double, _
                               ByVal NEHRP97S1 As Double, _
                               ByVal DampRatio As Double) As Integer _
                               Implements cFunctionRS.SetNEHRP97
        ' This has the same shape as SetIBC2003, so the member name alone decides which form is
        ' set.
        SetNEHRP97 = ObjInner.SetNEHRP97(Name, NEHRP97Ss, NEHRP97S1, DampRatio)
    End Function

    ''' <summary>
    ''' Sets the Integer site class first, then Z, R, Dist and DampRatio as Double, matching
    ''' GetNZS11702004.
    ''' </summary>
    Private Function SetNZS11702004(ByVal Name As String, _
                                   ByVal NZS2004SiteClass As Integer, _
                                   ByVal NZS2004Z As Double, _
                                   ByVal NZS2004R As Double, _
                                   ByVal NZS2004Dist As Double, _
                                   ByVal DampRatio As Double) As Integer _
                                   Implements cFunctionRS.SetNZS11702004
        ' This shorter form has no spectrum type or TSite values. A caller that needs them uses
        ' SetNZS11702004_1.
        SetNZS11702004 = ObjInner.SetNZS11702004(Name, NZS2004SiteClass, NZS2004Z, NZS2004R, NZS2004Dist, DampRatio)
    End Function

    ''' <summary>
    ''' Sets eight values: two Integer codes, three Doubles, the Boolean NZS2004ConsiderTSite,
    ''' NZS2004TSite, and DampRatio.
    ''' </summary>
    Private Function SetNZS11702004_1(ByVal Name As String, _
                                     ByVal NZS2004SpectrumType As Integer, _
                                     ByVal NZS2004SiteClass As Integer, _
                                     ByVal NZS2004Z As Double, _
                                     ByVal NZS2004R As Double, _
                                     ByVal NZS2004Dist As Double, _
                                     ByVal NZS2004ConsiderTSite As Boolean, _
                                     ByVal NZS2004TSite As Double, _
                                     ByVal DampRatio As Double) As Integer _
                                     Implements cFunctionRS.SetNZS11702004_1
        ' The Boolean is passed by value, so a caller may pass True or False directly. Under
        ' Option Strict, an Integer flag would need an explicit conversion.
        SetNZS11702004_1 = ObjInner.SetNZS11702004_1(Name, NZS2004SpectrumType, NZS2004SiteClass, NZS2004Z, _
                                                     NZS2004R, NZS2004Dist, NZS2004ConsiderTSite, NZS2004TSite, _
                                                     DampRatio)
    End Function

    ''' <summary>
    ''' Sets NZS4203SF as Double, NZS4203S as Integer, then DampRatio.
    ''' </summary>
    Private Function SetNZS42031992(ByVal Name As String, _
                                   ByVal NZS4203SF As Double, _
                                   ByVal NZS4203S As Integer, _
                                   ByVal DampRatio As Double) As Integer _
                                   Implements cFunctionRS.SetNZS42031992
        ' This uses the same Double, Integer, Double pattern as SetUBC94 and SetIS18932002.
        SetNZS42031992 = ObjInner.SetNZS42031992(Name, NZS4203SF, NZS4203S, DampRatio)
    End Function

    ''' <summary>
    ''' Sets nine values: three Integer codes, three Double factors, the Boolean NonlinearSoil,
    ''' ASoil, and DampRatio.
    ''' </summary>
    Private Function SetSP14133302014(ByVal Name As String, _
                                     ByVal Direction As Integer, _
                                     ByVal Seismicity As Integer, _
                                     ByVal SoilCat As Integer, _
                                     ByVal K0Factor As Double, _
                                     ByVal K1Factor As Double, _
                                     ByVal KPsiFactor As Double, _
                                     ByVal NonlinearSoil As Boolean, _
                                     ByVal ASoil As Double, _
                                     ByVal DampRatio As Double) As Integer _
                                     Implements cFunctionRS.SetSP14133302014
        ' The order matches GetSP14133302014, so the same variables can be written here and read
        ' back there.
        SetSP14133302014 = ObjInner.SetSP14133302014(Name, Direction, Seismicity, SoilCat, K0Factor, K1Factor, KPsiFactor, _
                                                     NonlinearSoil, ASoil, DampRatio)
    End Function

    ''' <summary>
    ''' Sets UBC94Z as Double, UBC94S as Integer, and DampRatio.
    ''' </summary>
    Private Function SetUBC94(ByVal Name As String, _
                             ByVal UBC94Z As Double, _
                             ByVal UBC94S As Integer, _
                             ByVal DampRatio As Double) As Integer _
                             Implements cFunctionRS.SetUBC94
        ' Only UBC94S is an Integer. Passing a Double there needs an explicit conversion under
        ' Option Strict.
        SetUBC94 = ObjInner.SetUBC94(Name, UBC94Z, UBC94S, DampRatio)
    End Function

    ''' <summary>
    ''' Sets UBC97Ca, UBC97Cv and DampRatio by value, all Double.
    ''' </summary>
    Private Function SetUBC97(ByVal Name As String, _
                             ByVal UBC97Ca As Double, _
                             ByVal UBC97Cv As Double, _
                             ByVal DampRatio As Double) As Integer _
                             Implements cFunctionRS.SetUBC97
        ' Ca comes before Cv. All three values are Double, so the order must be matched to the
        ' declaration by hand.
        SetUBC97 = ObjInner.SetUBC97(Name, UBC97Ca, UBC97Cv, DampRatio)
    End Function

    ''' <summary>
    ''' NumberItems is passed by value, while Period and Value are declared ByRef to match the
    ''' interface signature.
    ''' </summary>
    Private Function SetUser(ByVal Name As String, _
                            ByVal NumberItems As Integer, _
                            ByRef Period As Double(), _
                            ByRef Value As Double(), _
                            ByVal DampRatio As Double) As Integer _
                            Implements cFunctionRS.SetUser
        ' The engine receives the caller's array variables directly.
        SetUser = ObjInner.SetUser(Name, NumberItems, Period, Value, DampRatio)
    End Function

    ''' <summary>
    ''' Reads three outputs: AASHTO2006A as Double, the Integer soil profile type, and DampRatio. It
    ''' has none of the location, ZipCode or spectral values of the 2007 and 2012 forms.
    ''' </summary>
    Private Function GetAASHTO2006(ByVal Name As String, _
                                  ByRef AASHTO2006A As Double, _
                                  ByRef AASHTO2006SoilProfileType As Integer, _
                                  ByRef DampRatio As Double) As Integer _
                                  Implements cFunctionRS.GetAASHTO2006
        ' The Integer sits between two Doubles, so any swap that moves it is caught under Option
        ' Strict.
        GetAASHTO2006 = ObjInner.GetAASHTO2006(Name, AASHTO2006A, AASHTO2006SoilProfileType, DampRatio)
    End Function

    ''' <summary>
    ''' The AASHTO 2007 and 2012 forms carry twelve values each, including ZipCode as a ByRef
    ''' String. They differ only in which engine member they call.
    ''' </summary>
    Private Function GetAASHTO2007(ByVal Name As String, _
                                  ByRef AASHTO2007Option As Integer, _
                                  ByRef AASHTO2007Latitude As Double, _
                                  ByRef AASHTO2007Longitude As Double, _
                                  ByRef AASHTO2007ZipCode As String, _
                                  ByRef AASHTO2007Ss As Double, _
                                  ByRef AASHTO2007S1 As Double, _
                                  ByRef AASHTO2007PGA As Double, _
                                  ByRef AASHTO2007SiteClass As Integer, _
                                  ByRef AASHTO2007Fa As Double, _
                                  ByRef AASHTO2007Fv As Double, _
                                  ByRef AASHTO2007FPGA As Double, _
                                  ByRef DampRatio As Double) As Integer _
                                  Implements cFunctionRS.GetAASHTO2007

        ' Each argument is on its own line, and the twelve outputs keep declaration order.
        ' Counting Name, PGA is eighth, between S1 and SiteClass, and FPGA is twelfth, after Fv.
        GetAASHTO2007 = ObjInner.GetAASHTO2007(Name, _
                                               AASHTO2007Option, _
                                               AASHTO2007Latitude, _
                                               AASHTO2007Longitude, _
                                               AASHTO2007ZipCode, _
                                               AASHTO2007Ss, _
                                               AASHTO2007S1, _
                                               AASHTO2007PGA, _
                                               AASHTO2007SiteClass, _
                                               AASHTO2007Fa, _
                                               AASHTO2007Fv, _
                                               AASHTO2007FPGA, _
                                               DampRatio)
    End Function

    ''' <summary>
    ''' Reads the AASHTO2012 form, with the same twelve outputs, types and order as GetAASHTO2007.
    ''' </summary>
    Private Function GetAASHTO2012(ByVal Name As String, _
                                  ByRef AASHTO2012Option As Integer, _
                                  ByRef AASHTO2012Latitude As Double, _
                                  ByRef AASHTO2012Longitude As Double, _
                                  ByRef AASHTO2012ZipCode As String, _
                                  ByRef AASHTO2012Ss As Double, _
                                  ByRef AASHTO2012S1 As Double, _
                                  ByRef AASHTO2012PGA As Double, _
                                  ByRef AASHTO2012SiteClass As Integer, _
                                  ByRef AASHTO2012Fa As Double, _
                                  ByRef AASHTO2012Fv As Double, _
                                  ByRef AASHTO2012FPGA As Double, _
                                  ByRef DampRatio As Double) As Integer _
                                  Implements cFunctionRS.GetAASHTO2012

        ' This names GetAASHTO2012. The parameter prefixes differ from the 2007 method, but the
        ' engine sees only the values and their positions.
        GetAASHTO2012 = ObjInner.GetAASHTO2012(Name, _
                                               AASHTO2012Option, _
                                               AASHTO2012Latitude, _
                                               AASHTO2012Longitude, _
                                               AASHTO2012ZipCode, _
                                               AASHTO2012Ss, _
                                               AASHTO2012S1, _
                                               AASHTO2012PGA, _
                                               AASHTO2012SiteClass, _
                                               AASHTO2012Fa, _
                                               AASHTO2012Fv, _
                                               AASHTO2012FPGA, _
                                               DampRatio)

    End Function

    ''' <summary>
    ''' Reads the Chinese2002 values: JGJ32002AlphaMax, the Integer JGJ32002SI, JGJ32002Tg,
    ''' JGJ32002PTDF and DampRatio.
    ''' </summary>
    Private Function GetChinese2002(ByVal Name As String, _
                                   ByRef JGJ32002AlphaMax As Double, _
                                   ByRef JGJ32002SI As Integer, _
                                   ByRef JGJ32002Tg As Double, _
                                   ByRef JGJ32002PTDF As Double, _
                                   ByRef DampRatio As Double) As Integer _
                                   Implements cFunctionRS.GetChinese2002
        ' GetChinese2010 passes the same five outputs to a different engine member, so only this
        ' name ties the call to the 2002 form.
        GetChinese2002 = ObjInner.GetChinese2002(Name, JGJ32002AlphaMax, JGJ32002SI, JGJ32002Tg, JGJ32002PTDF, DampRatio)
    End Function

    ''' <summary>
    ''' Reads four outputs: GB501112006A, the Integer GB501112006SI, GB501112006Tg and DampRatio.
    ''' </summary>
    Private Function GetChineseGB501112006(ByVal Name As String, _
                                          ByRef GB501112006A As Double, _
                                          ByRef GB501112006SI As Integer, _
                                          ByRef GB501112006Tg As Double, _
                                          ByRef DampRatio As Double) As Integer _
                                          Implements cFunctionRS.GetChineseGB501112006
        ' Unlike GetChinese2002, this form has no PTDF value, so it has four outputs instead of
        ' five.
        GetChineseGB501112006 = ObjInner.GetChineseGB501112006(Name, GB501112006A, GB501112006SI, GB501112006Tg, DampRatio)
    End Function

    ''' <summary>
    ''' JTGTB02012008Dir is a Double, unlike the Integer Direction used by the other bridge-code
    ''' methods in this class. Keep it as the interface declares it.
    ''' </summary>
    Private Function GetChineseJTGTB02012008(ByVal Name As String, _
                                            ByRef JTGTB02012008A As Double, _
                                            ByRef JTGTB02012008SI As Integer, _
                                            ByRef JTGTB02012008Tg As Double, _
                                            ByRef JTGTB02012008Ci As Double, _
                                            ByRef JTGTB02012008Cs As Double, _
                                            ByRef JTGTB02012008Dir As Double, _
                                            ByRef DampRatio As Double) As Integer _
                                            Implements cFunctionRS.GetChineseJTGTB02012008
        ' There are eight arguments counting Name. JTGTB02012008SI is the only Integer. Ci, Cs and
        ' Dir are adjacent Doubles, so a reorder among them compiles and returns each value in
        ' another's variable.
        GetChineseJTGTB02012008 = ObjInner.GetChineseJTGTB02012008(Name, JTGTB02012008A, JTGTB02012008SI, JTGTB02012008Tg, JTGTB02012008Ci, JTGTB02012008Cs, JTGTB02012008Dir, DampRatio)
    End Function

    ''' <summary>
    ''' This eleven-value form has no PGA or FPGA value, unlike the AASHTO forms, even though the
    ''' first parameters are laid out the same way.
    ''' </summary>
    Private Function GetNCHRP2007(ByVal Name As String, _
                                 ByRef NCHRP2007Option As Integer, _
                                 ByRef NCHRP2007Latitude As Double, _
                                 ByRef NCHRP2007Longitude As Double, _
                                 ByRef NCHRP2007ZipCode As String, _
                                 ByRef NCHRP2007SS As Double, _
                                 ByRef NCHRP2007S1 As Double, _
                                 ByRef NCHRP2007SiteClass As Integer, _
                                 ByRef NCHRP2007Fa As Double, _
                                 ByRef NCHRP2007Fv As Double, _
                                 ByRef DampRatio As Double) As Integer _
                                 Implements cFunctionRS.GetNCHRP2007
        ' Counting Name, SiteClass is eighth, directly after S1, because this form has no PGA
        ' between them. The last outputs are Fa, Fv and DampRatio.
        GetNCHRP2007 = ObjInner.GetNCHRP2007(Name, NCHRP2007Option, NCHRP2007Latitude, NCHRP2007Longitude, NCHRP2007ZipCode, NCHRP2007SS, NCHRP2007S1, NCHRP2007SiteClass, NCHRP2007Fa, NCHRP2007Fv, DampRatio)
    End Function

    ''' <summary>
    ''' Sets AASHTO2006A as Double, the Integer soil profile type, and DampRatio.
    ''' </summary>
    Private Function SetAASHTO2006(ByVal Name As String, _
                                  ByVal AASHTO2006A As Double, _
                                  ByVal AASHTO2006SoilProfileType As Integer, _
                                  ByVal DampRatio As Double) As Integer _
                                  Implements cFunctionRS.SetAASHTO2006
        ' This form carries no location data. The option, coordinates and ZipCode appear in the
        ' AASHTO2007 and AASHTO2012 forms.
        SetAASHTO2006 = ObjInner.SetAASHTO2006(Name, AASHTO2006A, AASHTO2006SoilProfileType, DampRatio)
    End Function

    ''' <summary>
    ''' Sets the twelve AASHTO2007 values by value. AASHTO2007ZipCode is the only String, and the
    ''' option and site class are the Integers.
    ''' </summary>
    Private Function SetAASHTO2007(ByVal Name As String, _
                                  ByVal AASHTO2007Option As Integer, _
                                  ByVal AASHTO2007Latitude As Double, _
                                  ByVal AASHTO2007Longitude As Double, _
                                  ByVal AASHTO2007ZipCode As String, _
                                  ByVal AASHTO2007Ss As Double, _
                                  ByVal AASHTO2007S1 As Double, _
                                  ByVal AASHTO2007PGA As Double, _
                                  ByVal AASHTO2007SiteClass As Integer, _
                                  ByVal AASHTO2007Fa As Double, _
                                  ByVal AASHTO2007Fv As Double, _
                                  ByVal AASHTO2007FPGA As Double, _
                                  ByVal DampRatio As Double) As Integer _
                                  Implements cFunctionRS.SetAASHTO2007
        ' This single long line keeps the same order as the GetAASHTO2007 call, with PGA before
        ' SiteClass and FPGA after Fv.
        SetAASHTO2007 = ObjInner.SetAASHTO2007(Name, AASHTO2007Option, AASHTO2007Latitude, AASHTO2007Longitude, AASHTO2007ZipCode, AASHTO2007Ss, AASHTO2007S1, AASHTO2007PGA, AASHTO2007SiteClass, AASHTO2007Fa, AASHTO2007Fv, AASHTO2007FPGA, DampRatio)
    End Function

    ''' <summary>
    ''' Sets the AASHTO2012 form, with the same twelve values, types and order as SetAASHTO2007.
    ''' </summary>
    Private Function SetAASHTO2012(ByVal Name As String, _
                                  ByVal AASHTO2012Option As Integer, _
                                  ByVal AASHTO2012Latitude As Double, _
                                  ByVal AASHTO2012Longitude As Double, _
                                  ByVal AASHTO2012ZipCode As String, _
                                  ByVal AASHTO2012Ss As Double, _
                                  ByVal AASHTO2012S1 As Double, _
                                  ByVal AASHTO2012PGA As Double, _
                                  ByVal AASHTO2012SiteClass As Integer, _
                                  ByVal AASHTO2012Fa As Double, _
                                  ByVal AASHTO2012Fv As Double, _
                                  ByVal AASHTO2012FPGA As Double, _
                                  ByVal DampRatio As Double) As Integer _
                                  Implements cFunctionRS.SetAASHTO2012
        ' Only the member name differs from the SetAASHTO2007 call, so it alone decides which form
        ' the engine stores.
        SetAASHTO2012 = ObjInner.SetAASHTO2012(Name, AASHTO2012Option, AASHTO2012Latitude, AASHTO2012Longitude, AASHTO2012ZipCode, AASHTO2012Ss, AASHTO2012S1, AASHTO2012PGA, AASHTO2012SiteClass, AASHTO2012Fa, AASHTO2012Fv, AASHTO2012FPGA, DampRatio)
    End Function

    ''' <summary>
    ''' Sets GB501112006A, the Integer GB501112006SI, GB501112006Tg and DampRatio.
    ''' </summary>
    Private Function SetChineseGB501112006(ByVal Name As String, _
                                          ByVal GB501112006A As Double, _
                                          ByVal GB501112006SI As Integer, _
                                          ByVal GB501112006Tg As Double, _
                                          ByVal DampRatio As Double) As Integer _
                                          Implements cFunctionRS.SetChineseGB501112006
        ' This has the same four-value shape as GetChineseGB501112006, so one set of variables
        ' serves both.
        SetChineseGB501112006 = ObjInner.SetChineseGB501112006(Name, GB501112006A, GB501112006SI, GB501112006Tg, DampRatio)
    End Function

    ''' <summary>
    ''' JTGTB02012008Dir is passed as a Double, as in the matching Get method.
    ''' </summary>
    Private Function SetChineseJTGTB02012008(ByVal Name As String, _
                                            ByVal JTGTB02012008A As Double, _
                                            ByVal JTGTB02012008SI As Integer, _
                                            ByVal JTGTB02012008Tg As Double, _
                                            ByVal JTGTB02012008Ci As Double, _
                                            ByVal JTGTB02012008Cs As Double, _
                                            ByVal JTGTB02012008Dir As Double, _
                                            ByVal DampRatio As Double) As Integer _
                                            Implements cFunctionRS.SetChineseJTGTB02012008
        ' There are eight arguments counting Name. The SI value is the only Integer, and Ci, Cs
        ' and Dir are adjacent Doubles whose order must match the declaration.
        SetChineseJTGTB02012008 = ObjInner.SetChineseJTGTB02012008(Name, JTGTB02012008A, JTGTB02012008SI, JTGTB02012008Tg, JTGTB02012008Ci, JTGTB02012008Cs, JTGTB02012008Dir, DampRatio)

    End Function

    ''' <summary>
    ''' Sets the NCHRP2007 form: the Integer option, latitude and longitude, ZipCode as a String, Ss
    ''' and S1, the Integer site class, then Fa, Fv and DampRatio.
    ''' </summary>
    Private Function SetNCHRP2007(ByVal Name As String, _
                                 ByVal NCHRP2007Option As Integer, _
                                 ByVal NCHRP2007Latitude As Double, _
                                 ByVal NCHRP2007Longitude As Double, _
                                 ByVal NCHRP2007ZipCode As String, _
                                 ByVal NCHRP2007Ss As Double, _
                                 ByVal NCHRP2007S1 As Double, _
                                 ByVal NCHRP2007SiteClass As Integer, _
                                 ByVal NCHRP2007Fa As Double, _
                                 ByVal NCHRP2007Fv As Double, _
                                 ByVal DampRatio As Double) As Integer _
                                 Implements cFunctionRS.SetNCHRP2007
        ' ZipCode is passed by value, so, unlike GetNCHRP2007, the engine cannot replace the
        ' caller's string.
        SetNCHRP2007 = ObjInner.SetNCHRP2007(Name, NCHRP2007Option, NCHRP2007Latitude, NCHRP2007Longitude, NCHRP2007ZipCode, NCHRP2007Ss, NCHRP2007S1, NCHRP2007SiteClass, NCHRP2007Fa, NCHRP2007Fv, DampRatio)
    End Function

#Region "Deprecated"
#End Region

    ''' <summary>
    ''' Both values go straight to the base wrapper. This class keeps no state of its own, so any
    ''' check on the version goes through the base class.
    ''' </summary>
    Public Sub New(ByVal objInner As Object, ByVal version As Double)

        ' MyBase.New must be the first statement of this constructor. ObjInner, which every method
        ' above calls, and CheckVersionMethod are not declared in this class and come from the
        ' base type, so those methods rely on what this call sets up.
        MyBase.New(objInner, version)

    End Sub

End Class
