''' <summary>
''' Forwards every cAutoWind member to ObjInner with the arguments in the order received and returns
''' its Integer result unchanged. Nothing is checked, converted or cached here, so any rule on
''' names, ranges or return codes lives in the inner object. No Try block wraps these calls, so an
''' exception from ObjInner reaches the caller as it is. A failure reported only through the Integer
''' result is not turned into an exception either.
''' </summary>
Friend Class wAutoWind
    Inherits cWrapper(Of cAutoWind)
    Implements SAP2000v20.cAutoWind
    
    ''' <summary>
    ''' The Get methods take every value except Name ByRef, so whatever the inner call writes lands
    ''' in the caller's variables. Arguments are passed by position, and many Doubles sit side by
    ''' side. Swapping two of them in the forwarding call would still compile and would put each
    ''' value in the wrong slot.
    ''' </summary>
    Private Function GetASCE702(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef ASCECase As Integer, ByRef ASCEe1 As Double, ByRef ASCEe2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef Kd As Double, ByRef SolidGrossRatio As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetASCE702
        ' Name is the only argument passed ByVal, so it is the only one a caller cannot get back
        ' changed. The other eighteen are handed on in the order declared above. The Integer from
        ' ObjInner comes back untouched, and the caller must test it before trusting the eighteen
        ' values.
        Return ObjInner.GetASCE702(Name, ExposureFrom, DirAngle, Cpw, Cpl, ASCECase, ASCEe1, ASCEe2, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, Kzt, GustFactor, Kd, SolidGrossRatio, UserExposure)
    End Function
    
    ''' <summary>
    ''' GetASCE705 and GetASCE710 share GetASCE702's parameter list exactly, so a caller can switch
    ''' between these three without reordering arguments.
    ''' </summary>
    Private Function GetASCE705(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef ASCECase As Integer, ByRef ASCEe1 As Double, ByRef ASCEe2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef Kd As Double, ByRef SolidGrossRatio As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetASCE705
        ' This line differs from the GetASCE702 forwarding line only in the ObjInner member it
        ' names. A change to one ASCE7 argument list has to be made in all three Get methods and
        ' their three Set counterparts, or the six will drift apart.
        Return ObjInner.GetASCE705(Name, ExposureFrom, DirAngle, Cpw, Cpl, ASCECase, ASCEe1, ASCEe2, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, Kzt, GustFactor, Kd, SolidGrossRatio, UserExposure)
    End Function
    
    ''' <summary>
    ''' The method is Private and tied to cAutoWind.GetASCE710 by its Implements clause. Outside
    ''' this class it can therefore only be called through a cAutoWind reference, never through a
    ''' variable typed wAutoWind.
    ''' </summary>
    Private Function GetASCE710(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef ASCECase As Integer, ByRef ASCEe1 As Double, ByRef ASCEe2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef Kd As Double, ByRef SolidGrossRatio As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetASCE710
        ' Nineteen arguments are forwarded with Name first, in the same order as the two ASCE7
        ' lines above, so the three calls can be checked side by side.
        Return ObjInner.GetASCE710(Name, ExposureFrom, DirAngle, Cpw, Cpl, ASCECase, ASCEe1, ASCEe2, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, Kzt, GustFactor, Kd, SolidGrossRatio, UserExposure)
    End Function
    
    ''' <summary>
    ''' GetASCE788 has no ASCECase, ASCEe1, ASCEe2, Kzt, Kd or SolidGrossRatio. GetASCE795 adds Kzt
    ''' back just before GustFactor but still lacks the others, so neither lines up with the three
    ''' lists above.
    ''' </summary>
    Private Function GetASCE788(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetASCE788
        ' UserZ comes straight after Cpl here, as the sixth argument counting Name, where the
        ' ASCE7 lists put ASCECase. Argument positions copied from GetASCE702 cannot be reused for
        ' this call.
        Return ObjInner.GetASCE788(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, GustFactor, UserExposure)
    End Function
    
    ''' <summary>
    ''' Kzt sits between ImportanceFactor and GustFactor, the same relative order it has in
    ''' GetASCE702. Turning a GetASCE702 call into this one means deleting the absent entries, not
    ''' reordering the rest.
    ''' </summary>
    Private Function GetASCE795(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef Kzt As Double, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetASCE795
        ' Fourteen arguments are forwarded, Kzt in thirteenth place counting Name, in the order
        ' the parameters are declared.
        Return ObjInner.GetASCE795(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, Kzt, GustFactor, UserExposure)
    End Function
    
    ''' <summary>
    ''' The ASNZS117022002 pair carries CycloneRegion as a Boolean in the slot where the
    ''' ASNZS117022011 pair carries ASCECase as an Integer. Every other argument lines up. Moving a
    ''' call between the two means replacing that argument as well as renaming the method.
    ''' </summary>
    Private Function GetASNZS117022002(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef Ka As Double, ByRef Kc As Double, ByRef Kl As Double, ByRef Kp As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Cat As Integer, ByRef CycloneRegion As Boolean, ByRef Md As Double, ByRef Ms As Double, ByRef Mt As Double, ByRef Cdyn As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetASNZS117022002
        ' CycloneRegion is the fifteenth argument counting Name and the only Boolean between Cat
        ' and Md. The four Doubles Ka, Kc, Kl and Kp sit side by side after Cpl.
        Return ObjInner.GetASNZS117022002(Name, ExposureFrom, DirAngle, Cpw, Cpl, Ka, Kc, Kl, Kp, UserZ, TopZ, BottomZ, WindSpeed, Cat, CycloneRegion, Md, Ms, Mt, Cdyn, UserExposure)
    End Function
    
    ''' <summary>
    ''' This list is the same as the 2002 one except for the fifteenth slot, which holds the Integer
    ''' ASCECase instead of a Boolean. Because of that one slot, the two methods cannot share a
    ''' single caller variable for the fifteenth argument.
    ''' </summary>
    Private Function GetASNZS117022011(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef Ka As Double, ByRef Kc As Double, ByRef Kl As Double, ByRef Kp As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Cat As Integer, ByRef ASCECase As Integer, ByRef Md As Double, ByRef Ms As Double, ByRef Mt As Double, ByRef Cdyn As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetASNZS117022011
        ' Twenty arguments are forwarded in declared order. The caller's ASCECase variable
        ' receives whatever the inner call writes to that slot.
        Return ObjInner.GetASNZS117022011(Name, ExposureFrom, DirAngle, Cpw, Cpl, Ka, Kc, Kl, Kp, UserZ, TopZ, BottomZ, WindSpeed, Cat, ASCECase, Md, Ms, Mt, Cdyn, UserExposure)
    End Function
    
    ''' <summary>
    ''' In GetBOCA96, UserGust comes before GustFactor. SetBOCA96 takes GustFactor first and
    ''' UserGust as a later optional argument. Values read here cannot be passed back to SetBOCA96
    ''' in the same positional order.
    ''' </summary>
    Private Function GetBOCA96(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef UserGust As Boolean, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetBOCA96
        ' UserGust and UserExposure, the two Booleans, sit on either side of the Double GustFactor
        ' at the end of the list. The trailing values must be read back by position with care.
        Return ObjInner.GetBOCA96(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, UserGust, GustFactor, UserExposure)
    End Function
    
    ''' <summary>
    ''' GetBS639995 takes Ve, Ca and Cr where most other codes take a wind speed, an exposure type
    ''' and further factors.
    ''' </summary>
    Private Function GetBS639995(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Ve As Double, ByRef Ca As Double, ByRef Cr As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetBS639995
        ' Ve, Ca and Cr are three Doubles in a row after BottomZ. Any ordering of them compiles,
        ' and only their position tells the inner object which value is which.
        Return ObjInner.GetBS639995(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Ve, Ca, Cr, UserExposure)
    End Function
    
    ''' <summary>
    ''' The Chinese methods take BuildingWidth and Us where most codes take Cpw and Cpl.
    ''' GetChinese2002_1 inserts UniformTaper and BHoverB0 after Us, and GetChinese2010 has the same
    ''' list as GetChinese2002_1.
    ''' </summary>
    Private Function GetChinese2002(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef BuildingWidth As Double, ByRef Us As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WZero As Double, ByRef Rt As Integer, ByRef PhiZOpt As Integer, ByRef T1Opt As Integer, ByRef UserT As Double, ByRef DampRatio As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetChinese2002
        ' Rt, PhiZOpt and T1Opt are three adjacent Integers, and UserT and DampRatio two adjacent
        ' Doubles. A swap within either group compiles without warning.
        Return ObjInner.GetChinese2002(Name, ExposureFrom, DirAngle, BuildingWidth, Us, UserZ, TopZ, BottomZ, WZero, Rt, PhiZOpt, T1Opt, UserT, DampRatio, UserExposure)
    End Function
    
    ''' <summary>
    ''' No Get parameter is optional. Renaming a GetChinese2002 call to this method without adding
    ''' UniformTaper and BHoverB0 therefore fails to compile instead of silently shifting the later
    ''' values.
    ''' </summary>
    Private Function GetChinese2002_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef BuildingWidth As Double, ByRef Us As Double, ByRef UniformTaper As Boolean, ByRef BHoverB0 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WZero As Double, ByRef Rt As Integer, ByRef PhiZOpt As Integer, ByRef T1Opt As Integer, ByRef UserT As Double, ByRef DampRatio As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetChinese2002_1
        ' Seventeen arguments are forwarded, with UniformTaper and BHoverB0 placed between Us and
        ' UserZ.
        Return ObjInner.GetChinese2002_1(Name, ExposureFrom, DirAngle, BuildingWidth, Us, UniformTaper, BHoverB0, UserZ, TopZ, BottomZ, WZero, Rt, PhiZOpt, T1Opt, UserT, DampRatio, UserExposure)
    End Function
    
    ''' <summary>
    ''' The parameter list is identical to GetChinese2002_1, so calling the wrong one of the two
    ''' compiles cleanly. Only the ObjInner member named on the next line differs.
    ''' </summary>
    Private Function GetChinese2010(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef BuildingWidth As Double, ByRef Us As Double, ByRef UniformTaper As Boolean, ByRef BHoverB0 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WZero As Double, ByRef Rt As Integer, ByRef PhiZOpt As Integer, ByRef T1Opt As Integer, ByRef UserT As Double, ByRef DampRatio As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetChinese2010
        ' This forwards to ObjInner.GetChinese2010, not GetChinese2002_1, with the same seventeen
        ' arguments in the same order.
        Return ObjInner.GetChinese2010(Name, ExposureFrom, DirAngle, BuildingWidth, Us, UniformTaper, BHoverB0, UserZ, TopZ, BottomZ, WZero, Rt, PhiZOpt, T1Opt, UserT, DampRatio, UserExposure)
    End Function
    
    ''' <summary>
    ''' GetEurocode12005_1 differs from this method only by Rho, inserted just before UserExposure.
    ''' </summary>
    Private Function GetEurocode12005(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Terrain As Integer, ByRef Orography As Double, ByRef K1 As Double, ByRef CsCd As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetEurocode12005
        ' Terrain is the only Integer after WindSpeed. Orography, K1 and CsCd follow as three
        ' Doubles in that order.
        Return ObjInner.GetEurocode12005(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, Terrain, Orography, K1, CsCd, UserExposure)
    End Function
    
    ''' <summary>
    ''' No parameter is optional, so a GetEurocode12005 call renamed to this method without a Rho
    ''' argument fails to compile.
    ''' </summary>
    Private Function GetEurocode12005_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Terrain As Integer, ByRef Orography As Double, ByRef K1 As Double, ByRef CsCd As Double, ByRef Rho As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetEurocode12005_1
        ' Rho is forwarded as the fourteenth value counting Name, just ahead of UserExposure.
        Return ObjInner.GetEurocode12005_1(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, Terrain, Orography, K1, CsCd, Rho, UserExposure)
    End Function
    
    ''' <summary>
    ''' Returns the entry count in Num and one array per field. Because the arrays are ByRef, the
    ''' inner call may hand back different arrays from the ones passed in, so their earlier contents
    ''' and length should not be relied on afterwards. GetExposure_1 adds MyDepth between MyWidth
    ''' and Height.
    ''' </summary>
    Private Function GetExposure(ByVal Name As String, ByRef Num As Integer, ByRef Diaph() As String, ByRef X() As Double, ByRef Y() As Double, ByRef MyWidth() As Double, ByRef Height() As Double) As Integer Implements cAutoWind.GetExposure
        ' Num and the five arrays all come from this one inner call. They should be read together,
        ' because a count taken from one call and arrays taken from another need not agree. Diaph
        ' is the only String array; the other four are Doubles.
        Return ObjInner.GetExposure(Name, Num, Diaph, X, Y, MyWidth, Height)
    End Function
    
    ''' <summary>
    ''' Diaph is again a String array, with five Double arrays after it: X, Y, MyWidth, MyDepth and
    ''' Height.
    ''' </summary>
    Private Function GetExposure_1(ByVal Name As String, ByRef Num As Integer, ByRef Diaph() As String, ByRef X() As Double, ByRef Y() As Double, ByRef MyWidth() As Double, ByRef MyDepth() As Double, ByRef Height() As Double) As Integer Implements cAutoWind.GetExposure_1
        ' The arrays are forwarded in the declared order. MyDepth, between MyWidth and Height, is
        ' the only one GetExposure lacks.
        Return ObjInner.GetExposure_1(Name, Num, Diaph, X, Y, MyWidth, MyDepth, Height)
    End Function
    
    ''' <summary>
    ''' Class is a reserved word in Visual Basic, so the parameter is written in brackets both in
    ''' the signature and in the forwarded call.
    ''' </summary>
    Private Function GetIS8751987(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef Terrain As Integer, ByRef [Class] As Integer, ByRef K1 As Double, ByRef K3 As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetIS8751987
        ' The brackets only escape the reserved word, so the parameter is still named Class. A
        ' caller using named arguments has to write [Class]:= as well.
        Return ObjInner.GetIS8751987(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, Terrain, [Class], K1, K3, UserExposure)
    End Function
    
    ''' <summary>
    ''' ImportanceFactor is an Integer in this pair, while every other code here takes it as a
    ''' Double. Only whole-number factors can be read or written through GetIS8752015 and
    ''' SetIS8752015.
    ''' </summary>
    Private Function GetIS8752015(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef TerrainCategory As Integer, ByRef ImportanceFactor As Integer, ByRef k1 As Double, ByRef k3 As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetIS8752015
        ' TerrainCategory and ImportanceFactor are adjacent Integers, so swapping them compiles.
        ' Likewise the two Doubles k1 and k3 can trade places unnoticed.
        Return ObjInner.GetIS8752015(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, TerrainCategory, ImportanceFactor, k1, k3, UserExposure)
    End Function
    
    ''' <summary>
    ''' The first nine parameters match GetUBC94 exactly, Name included. UserExposure follows
    ''' WindSpeed directly, with no exposure type or importance value.
    ''' </summary>
    Private Function GetMexican(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetMexican
        ' Ten arguments are forwarded, the shortest list among the code-specific Get methods that
        ' carry Cpw and Cpl.
        Return ObjInner.GetMexican(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, UserExposure)
    End Function
    
    ''' <summary>
    ''' GetNBCC2005 and GetNBCC2010 share one list. GetNBCC2010_1 adds TerrainType, CeWindward and
    ''' CeLeeward before UserExposure. GetNBCC2015 further adds NBCCCase, e1 and e2 after Cpl, and
    ''' TopographicFactor before ImportanceFactor. GetNBCC95 has no ImportanceFactor at all.
    ''' </summary>
    Private Function GetNBCC2005(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetNBCC2005
        ' Q takes the ninth position, the one WindSpeed holds in GetUBC94 and GetMexican.
        ' GustFactor and ImportanceFactor then follow as Doubles.
        Return ObjInner.GetNBCC2005(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Q, GustFactor, ImportanceFactor, UserExposure)
    End Function
    
    ''' <summary>
    ''' The parameter list matches GetNBCC2005 exactly, so only the member named on the next line
    ''' tells the two apart.
    ''' </summary>
    Private Function GetNBCC2010(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetNBCC2010
        ' This forwards to ObjInner.GetNBCC2010, with the same twelve arguments in the same order
        ' as the GetNBCC2005 call.
        Return ObjInner.GetNBCC2010(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Q, GustFactor, ImportanceFactor, UserExposure)
    End Function
    
    ''' <summary>
    ''' After ImportanceFactor it appends one Integer, TerrainType, and two Doubles, CeWindward and
    ''' CeLeeward, then ends with UserExposure.
    ''' </summary>
    Private Function GetNBCC2010_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef ImportanceFactor As Double, ByRef TerrainType As Integer, ByRef CeWindward As Double, ByRef CeLeeward As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetNBCC2010_1
        ' Fifteen arguments are forwarded. The three additions sit between ImportanceFactor and
        ' UserExposure, as declared.
        Return ObjInner.GetNBCC2010_1(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Q, GustFactor, ImportanceFactor, TerrainType, CeWindward, CeLeeward, UserExposure)
    End Function
    
    ''' <summary>
    ''' The first twelve parameters, counting Name, match GetASCE702 in type. The two lists diverge
    ''' only at the thirteenth, which is an Integer ExposureType in GetASCE702 and a Double
    ''' GustFactor here, so a mix-up can slip past the first twelve.
    ''' </summary>
    Private Function GetNBCC2015(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef NBCCCase As Integer, ByRef e1 As Double, ByRef e2 As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef TopographicFactor As Double, ByRef ImportanceFactor As Double, ByRef TerrainType As Integer, ByRef CeWindward As Double, ByRef CeLeeward As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetNBCC2015
        ' Nineteen arguments are forwarded. NBCCCase, e1 and e2 follow Cpl, and TopographicFactor
        ' comes just before ImportanceFactor.
        Return ObjInner.GetNBCC2015(Name, ExposureFrom, DirAngle, Cpw, Cpl, NBCCCase, e1, e2, UserZ, TopZ, BottomZ, Q, GustFactor, TopographicFactor, ImportanceFactor, TerrainType, CeWindward, CeLeeward, UserExposure)
    End Function
    
    ''' <summary>
    ''' There are eleven parameters, and GustFactor is the last value before UserExposure.
    ''' </summary>
    Private Function GetNBCC95(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Q As Double, ByRef GustFactor As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetNBCC95
        ' The argument order is the GetNBCC2005 order with ImportanceFactor left out.
        Return ObjInner.GetNBCC95(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Q, GustFactor, UserExposure)
    End Function
    
    ''' <summary>
    ''' GetNTC2008 and GetNTC2018 have identical parameter lists.
    ''' </summary>
    Private Function GetNTC2008(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Vb As Double, ByRef ExposureCategory As Integer, ByRef ct As Double, ByRef cd As Double, ByRef cp As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetNTC2008
        ' ExposureCategory is the only Integer after Vb. The three Doubles ct, cd and cp follow in
        ' that order.
        Return ObjInner.GetNTC2008(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Vb, ExposureCategory, ct, cd, cp, UserExposure)
    End Function
    
    ''' <summary>
    ''' The list matches GetNTC2008, so choosing between the two relies entirely on the method name.
    ''' </summary>
    Private Function GetNTC2018(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef Vb As Double, ByRef ExposureCategory As Integer, ByRef ct As Double, ByRef cd As Double, ByRef cp As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetNTC2018
        ' This forwards to ObjInner.GetNTC2018 with the same fourteen arguments as the GetNTC2008
        ' call.
        Return ObjInner.GetNTC2018(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Vb, ExposureCategory, ct, cd, cp, UserExposure)
    End Function
    
    ''' <summary>
    ''' GetUBC94 and GetUBC97 have identical parameter lists.
    ''' </summary>
    Private Function GetUBC94(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetUBC94
        ' It extends the GetMexican list with ExposureType and ImportanceFactor just before
        ' UserExposure.
        Return ObjInner.GetUBC94(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, UserExposure)
    End Function
    
    ''' <summary>
    ''' The list matches GetUBC94; only the target member on ObjInner differs.
    ''' </summary>
    Private Function GetUBC97(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef Cpw As Double, ByRef Cpl As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef ExposureType As Integer, ByRef ImportanceFactor As Double, ByRef UserExposure As Boolean) As Integer Implements cAutoWind.GetUBC97
        ' Twelve arguments are forwarded in declared order.
        Return ObjInner.GetUBC97(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, UserExposure)
    End Function
    
    ''' <summary>
    ''' Like GetExposure, this returns a count in Num plus one ByRef array per field. SetUserLoad,
    ''' by contrast, takes a single Diaph with its FX, FY, MZ, X and Y per call.
    ''' </summary>
    Private Function GetUserLoad(ByVal Name As String, ByRef Num As Integer, ByRef Diaph() As String, ByRef FX() As Double, ByRef FY() As Double, ByRef MZ() As Double, ByRef X() As Double, ByRef Y() As Double) As Integer Implements cAutoWind.GetUserLoad
        ' Six arrays come back: Diaph as Strings, then FX, FY, MZ, X and Y as Doubles. The loads
        ' come before the coordinates here, while GetExposure puts X and Y straight after Diaph.
        Return ObjInner.GetUserLoad(Name, Num, Diaph, FX, FY, MZ, X, Y)
    End Function
    
    ''' <summary>
    ''' The Set methods take every value ByVal, so nothing the inner call does to them comes back to
    ''' the caller; only the Integer result does. These members are reached only through cAutoWind,
    ''' so when an optional argument is left out, the compiler fills in the default declared on the
    ''' interface at the call site.
    ''' </summary>
    Private Function SetASCE702(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal ASCECase As Integer, ByVal ASCEe1 As Double, ByVal ASCEe2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, ByVal Kd As Double, Optional ByVal SolidGrossRatio As Double = 0.2, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetASCE702
        ' SolidGrossRatio and UserExposure may be omitted. A call giving only the first seventeen
        ' arguments forwards the interface's defaults for both. If cAutoWind declares a value
        ' other than 0.2, the interface value is the one that arrives here.
        Return ObjInner.SetASCE702(Name, ExposureFrom, DirAngle, Cpw, Cpl, ASCECase, ASCEe1, ASCEe2, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, Kzt, GustFactor, Kd, SolidGrossRatio, UserExposure)
    End Function
    
    ''' <summary>
    ''' The parameters and optional defaults are the same as SetASCE702, so one argument set can be
    ''' passed to either.
    ''' </summary>
    Private Function SetASCE705(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal ASCECase As Integer, ByVal ASCEe1 As Double, ByVal ASCEe2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, ByVal Kd As Double, Optional ByVal SolidGrossRatio As Double = 0.2, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetASCE705
        ' The line has the same shape as the SetASCE702 call. A failure the inner object reports
        ' comes back only as the Integer result.
        Return ObjInner.SetASCE705(Name, ExposureFrom, DirAngle, Cpw, Cpl, ASCECase, ASCEe1, ASCEe2, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, Kzt, GustFactor, Kd, SolidGrossRatio, UserExposure)
    End Function
    
    ''' <summary>
    ''' This is the third identical ASCE7 Set list. SolidGrossRatio is still optional and still
    ''' comes before UserExposure.
    ''' </summary>
    Private Function SetASCE710(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal ASCECase As Integer, ByVal ASCEe1 As Double, ByVal ASCEe2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, ByVal Kd As Double, Optional ByVal SolidGrossRatio As Double = 0.2, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetASCE710
        ' This forwards to ObjInner.SetASCE710 with nineteen arguments in declared order.
        Return ObjInner.SetASCE710(Name, ExposureFrom, DirAngle, Cpw, Cpl, ASCECase, ASCEe1, ASCEe2, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, Kzt, GustFactor, Kd, SolidGrossRatio, UserExposure)
    End Function
    
    ''' <summary>
    ''' In SetASCE788 and SetASCE795 only UserExposure is optional. Every other value must be
    ''' supplied, unlike SolidGrossRatio in the three ASCE7 methods above.
    ''' </summary>
    Private Function SetASCE788(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal GustFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetASCE788
        ' A call with the first twelve arguments sends the interface's UserExposure default, which
        ' this declaration gives as False.
        Return ObjInner.SetASCE788(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, GustFactor, UserExposure)
    End Function
    
    ''' <summary>
    ''' Kzt is required and sits between ImportanceFactor and GustFactor, as it does in GetASCE795.
    ''' </summary>
    Private Function SetASCE795(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal Kzt As Double, ByVal GustFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetASCE795
        ' Fourteen arguments are forwarded in declared order.
        Return ObjInner.SetASCE795(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, Kzt, GustFactor, UserExposure)
    End Function
    
    ''' <summary>
    ''' Every value here except UserExposure is required, including the Boolean CycloneRegion in
    ''' fifteenth place.
    ''' </summary>
    Private Function SetASNZS117022002(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal Ka As Double, ByVal Kc As Double, ByVal Kl As Double, ByVal Kp As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Cat As Integer, ByVal CycloneRegion As Boolean, ByVal Md As Double, ByVal Ms As Double, ByVal Mt As Double, ByVal Cdyn As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetASNZS117022002
        ' Twenty arguments are forwarded, CycloneRegion among them, in declared order.
        Return ObjInner.SetASNZS117022002(Name, ExposureFrom, DirAngle, Cpw, Cpl, Ka, Kc, Kl, Kp, UserZ, TopZ, BottomZ, WindSpeed, Cat, CycloneRegion, Md, Ms, Mt, Cdyn, UserExposure)
    End Function
    
    ''' <summary>
    ''' A call meant for the 2002 method compiles against this one under Option Strict Off, where a
    ''' True in the ASCECase slot arrives as -1. The reverse mix-up turns an ASCECase of 2 into
    ''' True. Option Strict On rejects both conversions at compile time.
    ''' </summary>
    Private Function SetASNZS117022011(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal Ka As Double, ByVal Kc As Double, ByVal Kl As Double, ByVal Kp As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Cat As Integer, ByVal ASCECase As Integer, ByVal Md As Double, ByVal Ms As Double, ByVal Mt As Double, ByVal Cdyn As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetASNZS117022011
        ' ASCECase is forwarded as the fifteenth argument counting Name.
        Return ObjInner.SetASNZS117022011(Name, ExposureFrom, DirAngle, Cpw, Cpl, Ka, Kc, Kl, Kp, UserZ, TopZ, BottomZ, WindSpeed, Cat, ASCECase, Md, Ms, Mt, Cdyn, UserExposure)
    End Function
    
    ''' <summary>
    ''' GustFactor is required here and UserGust is optional, the reverse of their order in
    ''' GetBOCA96. A positional call built from GetBOCA96's order would not line up with this
    ''' signature.
    ''' </summary>
    Private Function SetBOCA96(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, ByVal GustFactor As Double, Optional ByVal UserGust As Boolean = False, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetBOCA96
        ' Under Option Strict Off, arguments copied in GetBOCA96 order would put UserGust into
        ' GustFactor, so True arrives as -1.0. GustFactor's value would then land in UserGust,
        ' where any nonzero number becomes True.
        Return ObjInner.SetBOCA96(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, GustFactor, UserGust, UserExposure)
    End Function
    
    ''' <summary>
    ''' Only UserExposure is optional. Ve, Ca and Cr must all be supplied.
    ''' </summary>
    Private Function SetBS639995(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Ve As Double, ByVal Ca As Double, ByVal Cr As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetBS639995
        ' Twelve arguments are forwarded, with the three Doubles Ve, Ca and Cr in declared order.
        Return ObjInner.SetBS639995(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Ve, Ca, Cr, UserExposure)
    End Function
    
    ''' <summary>
    ''' BuildingWidth and Us take the places that Cpw and Cpl hold in most other Set methods.
    ''' UserExposure is the only optional value.
    ''' </summary>
    Private Function SetChinese2002(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal BuildingWidth As Double, ByVal Us As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WZero As Double, ByVal Rt As Integer, ByVal PhiZOpt As Integer, ByVal T1Opt As Integer, ByVal UserT As Double, ByVal DampRatio As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetChinese2002
        ' Fifteen arguments are forwarded, including the three adjacent Integers Rt, PhiZOpt and
        ' T1Opt.
        Return ObjInner.SetChinese2002(Name, ExposureFrom, DirAngle, BuildingWidth, Us, UserZ, TopZ, BottomZ, WZero, Rt, PhiZOpt, T1Opt, UserT, DampRatio, UserExposure)
    End Function
    
    ''' <summary>
    ''' UniformTaper and BHoverB0 are required, so an old-style fifteen-argument call does not
    ''' compile against this method.
    ''' </summary>
    Private Function SetChinese2002_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal BuildingWidth As Double, ByVal Us As Double, ByVal UniformTaper As Boolean, ByVal BHoverB0 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WZero As Double, ByVal Rt As Integer, ByVal PhiZOpt As Integer, ByVal T1Opt As Integer, ByVal UserT As Double, ByVal DampRatio As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetChinese2002_1
        ' Seventeen arguments are forwarded in declared order.
        Return ObjInner.SetChinese2002_1(Name, ExposureFrom, DirAngle, BuildingWidth, Us, UniformTaper, BHoverB0, UserZ, TopZ, BottomZ, WZero, Rt, PhiZOpt, T1Opt, UserT, DampRatio, UserExposure)
    End Function
    
    ''' <summary>
    ''' The list matches SetChinese2002_1, so only the method name chosen decides which inner member
    ''' receives the values.
    ''' </summary>
    Private Function SetChinese2010(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal BuildingWidth As Double, ByVal Us As Double, ByVal UniformTaper As Boolean, ByVal BHoverB0 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WZero As Double, ByVal Rt As Integer, ByVal PhiZOpt As Integer, ByVal T1Opt As Integer, ByVal UserT As Double, ByVal DampRatio As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetChinese2010
        ' This forwards to ObjInner.SetChinese2010 with the same seventeen arguments.
        Return ObjInner.SetChinese2010(Name, ExposureFrom, DirAngle, BuildingWidth, Us, UniformTaper, BHoverB0, UserZ, TopZ, BottomZ, WZero, Rt, PhiZOpt, T1Opt, UserT, DampRatio, UserExposure)
    End Function
    
    ''' <summary>
    ''' Terrain is the Integer among the values after WindSpeed, and UserExposure alone is optional.
    ''' </summary>
    Private Function SetEurocode12005(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Terrain As Integer, ByVal Orography As Double, ByVal K1 As Double, ByVal CsCd As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetEurocode12005
        ' Fourteen arguments are forwarded in declared order.
        Return ObjInner.SetEurocode12005(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, Terrain, Orography, K1, CsCd, UserExposure)
    End Function
    
    ''' <summary>
    ''' Rho is required, so it cannot be left out the way UserExposure can.
    ''' </summary>
    Private Function SetEurocode12005_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Terrain As Integer, ByVal Orography As Double, ByVal K1 As Double, ByVal CsCd As Double, ByVal Rho As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetEurocode12005_1
        ' Fifteen arguments are forwarded, with Rho just ahead of UserExposure.
        Return ObjInner.SetEurocode12005_1(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, Terrain, Orography, K1, CsCd, Rho, UserExposure)
    End Function
    
    ''' <summary>
    ''' SetExposure writes one Diaph entry per call, while GetExposure returns all entries at once.
    ''' SetExposure_1 adds Depth between Width and Height.
    ''' </summary>
    Private Function SetExposure(ByVal Name As String, ByVal Diaph As String, ByVal X As Double, ByVal Y As Double, ByVal Width As Double, ByVal Height As Double) As Integer Implements cAutoWind.SetExposure
        ' Storing three diaphragm entries takes three calls with different Diaph values. ObjInner
        ' decides what happens when a Diaph is sent twice.
        Return ObjInner.SetExposure(Name, Diaph, X, Y, Width, Height)
    End Function
    
    ''' <summary>
    ''' The parameters are named Width and Depth here but MyWidth and MyDepth in GetExposure_1, so
    ''' named-argument calls cannot be copied between the two.
    ''' </summary>
    Private Function SetExposure_1(ByVal Name As String, ByVal Diaph As String, ByVal X As Double, ByVal Y As Double, ByVal Width As Double, ByVal Depth As Double, ByVal Height As Double) As Integer Implements cAutoWind.SetExposure_1
        ' Seven values are forwarded, with Depth between Width and Height.
        Return ObjInner.SetExposure_1(Name, Diaph, X, Y, Width, Depth, Height)
    End Function
    
    ''' <summary>
    ''' [Class] is required and must be written in brackets when passed by name.
    ''' </summary>
    Private Function SetIS8751987(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal Terrain As Integer, ByVal [Class] As Integer, ByVal K1 As Double, ByVal K3 As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetIS8751987
        ' Fourteen arguments are forwarded in declared order.
        Return ObjInner.SetIS8751987(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, Terrain, [Class], K1, K3, UserExposure)
    End Function
    
    ''' <summary>
    ''' Mirrors GetIS8752015, including the Integer ImportanceFactor.
    ''' </summary>
    Private Function SetIS8752015(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal TerrainCategory As Integer, ByVal ImportanceFactor As Integer, ByVal k1 As Double, ByVal k3 As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetIS8752015
        ' Under Option Strict Off a Double passed as ImportanceFactor is rounded before this line,
        ' so 1.25 arrives as 1 and 2.5 as 2 because Visual Basic rounds halves to even. Option
        ' Strict On refuses the Double at compile time.
        Return ObjInner.SetIS8752015(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, TerrainCategory, ImportanceFactor, k1, k3, UserExposure)
    End Function
    
    ''' <summary>
    ''' It takes the same first nine values as SetUBC94, plus the optional UserExposure.
    ''' </summary>
    Private Function SetMexican(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetMexican
        ' Ten arguments are forwarded in declared order.
        Return ObjInner.SetMexican(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, UserExposure)
    End Function
    
    ''' <summary>
    ''' Q stands in WindSpeed's position, and ImportanceFactor is required.
    ''' </summary>
    Private Function SetNBCC2005(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetNBCC2005
        ' Twelve arguments are forwarded in declared order.
        Return ObjInner.SetNBCC2005(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Q, GustFactor, ImportanceFactor, UserExposure)
    End Function
    
    ''' <summary>
    ''' The list and defaults match SetNBCC2005; only the inner member named below differs.
    ''' </summary>
    Private Function SetNBCC2010(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetNBCC2010
        ' This forwards to ObjInner.SetNBCC2010 with the same twelve arguments.
        Return ObjInner.SetNBCC2010(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Q, GustFactor, ImportanceFactor, UserExposure)
    End Function
    
    ''' <summary>
    ''' TerrainType, CeWindward and CeLeeward are required and come before the optional
    ''' UserExposure.
    ''' </summary>
    Private Function SetNBCC2010_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal ImportanceFactor As Double, ByVal TerrainType As Integer, ByVal CeWindward As Double, ByVal CeLeeward As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetNBCC2010_1
        ' Fifteen arguments are forwarded in declared order.
        Return ObjInner.SetNBCC2010_1(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Q, GustFactor, ImportanceFactor, TerrainType, CeWindward, CeLeeward, UserExposure)
    End Function
    
    ''' <summary>
    ''' Eighteen values are required and only UserExposure is optional, the longest required list
    ''' among these Set methods.
    ''' </summary>
    Private Function SetNBCC2015(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal NBCCCase As Integer, ByVal e1 As Double, ByVal e2 As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, ByVal TopographicFactor As Double, ByVal ImportanceFactor As Double, ByVal TerrainType As Integer, ByVal CeWindward As Double, ByVal CeLeeward As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetNBCC2015
        ' Nineteen arguments are forwarded. NBCCCase, e1 and e2 come after Cpl, matching
        ' GetNBCC2015.
        Return ObjInner.SetNBCC2015(Name, ExposureFrom, DirAngle, Cpw, Cpl, NBCCCase, e1, e2, UserZ, TopZ, BottomZ, Q, GustFactor, TopographicFactor, ImportanceFactor, TerrainType, CeWindward, CeLeeward, UserExposure)
    End Function
    
    ''' <summary>
    ''' GustFactor is the last required value, and there is no ImportanceFactor.
    ''' </summary>
    Private Function SetNBCC95(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Q As Double, ByVal GustFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetNBCC95
        ' Eleven arguments are forwarded in declared order.
        Return ObjInner.SetNBCC95(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Q, GustFactor, UserExposure)
    End Function
    
    ''' <summary>
    ''' SetNone takes only Name and is the one Set method with no code-specific values.
    ''' </summary>
    Private Function SetNone(ByVal Name As String) As Integer Implements cAutoWind.SetNone
        ' The single argument Name is forwarded unchanged, and the inner Integer is returned.
        Return ObjInner.SetNone(Name)
    End Function
    
    ''' <summary>
    ''' ct, cd and cp are required Doubles in that order; UserExposure is optional.
    ''' </summary>
    Private Function SetNTC2008(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Vb As Double, ByVal ExposureCategory As Integer, ByVal ct As Double, ByVal cd As Double, ByVal cp As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetNTC2008
        ' Fourteen arguments are forwarded in declared order.
        Return ObjInner.SetNTC2008(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Vb, ExposureCategory, ct, cd, cp, UserExposure)
    End Function
    
    ''' <summary>
    ''' The list matches SetNTC2008, so the method name alone picks the inner member.
    ''' </summary>
    Private Function SetNTC2018(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal Vb As Double, ByVal ExposureCategory As Integer, ByVal ct As Double, ByVal cd As Double, ByVal cp As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetNTC2018
        Return ObjInner.SetNTC2018(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, Vb, ExposureCategory, ct, cd, cp, UserExposure)
    End Function
    
    ''' <summary>
    ''' ExposureType and ImportanceFactor are required after WindSpeed.
    ''' </summary>
    Private Function SetUBC94(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetUBC94
        Return ObjInner.SetUBC94(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, UserExposure)
    End Function
    
    ''' <summary>
    ''' The list matches SetUBC94.
    ''' </summary>
    Private Function SetUBC97(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal Cpw As Double, ByVal Cpl As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal ExposureType As Integer, ByVal ImportanceFactor As Double, Optional ByVal UserExposure As Boolean = False) As Integer Implements cAutoWind.SetUBC97
        Return ObjInner.SetUBC97(Name, ExposureFrom, DirAngle, Cpw, Cpl, UserZ, TopZ, BottomZ, WindSpeed, ExposureType, ImportanceFactor, UserExposure)
    End Function
    
    ''' <summary>
    ''' One load per call: FX, FY and MZ, then the point X, Y, for the Diaph named. The order
    ''' matches the arrays that GetUserLoad returns.
    ''' </summary>
    Private Function SetUserLoad(ByVal Name As String, ByVal Diaph As String, ByVal FX As Double, ByVal FY As Double, ByVal MZ As Double, ByVal X As Double, ByVal Y As Double) As Integer Implements cAutoWind.SetUserLoad
        Return ObjInner.SetUserLoad(Name, Diaph, FX, FY, MZ, X, Y)
    End Function
    
    ''' <summary>
    ''' The API4F methods take no Cpw or Cpl. GetAPI4F2008_1 appends ShieldingFactor after
    ''' SSLFactor, and the API4F2013 pair uses that same longer list.
    ''' </summary>
    Private Function GetAPI4F2008(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef SSLFactor As Double) As Integer Implements cAutoWind.GetAPI4F2008
        ' ExposureFrom and DirAngle are followed directly by UserZ, and there is no UserExposure
        ' at the end.
        Return ObjInner.GetAPI4F2008(Name, ExposureFrom, DirAngle, UserZ, TopZ, BottomZ, WindSpeed, SSLFactor)
    End Function
    
    ''' <summary>
    ''' ShieldingFactor is appended after SSLFactor, for nine parameters counting Name.
    ''' </summary>
    Private Function GetAPI4F2008_1(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef SSLFactor As Double, ByRef ShieldingFactor As Double) As Integer Implements cAutoWind.GetAPI4F2008_1
        Return ObjInner.GetAPI4F2008_1(Name, ExposureFrom, DirAngle, UserZ, TopZ, BottomZ, WindSpeed, SSLFactor, ShieldingFactor)
    End Function
    
    ''' <summary>
    ''' Unlike most code-specific Set methods here, this one has no Optional parameter, so all eight
    ''' values must be passed.
    ''' </summary>
    Private Function SetAPI4F2008(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal SSLFactor As Double) As Integer Implements cAutoWind.SetAPI4F2008
        Return ObjInner.SetAPI4F2008(Name, ExposureFrom, DirAngle, UserZ, TopZ, BottomZ, WindSpeed, SSLFactor)
    End Function
    
    ''' <summary>
    ''' All nine values are required; ShieldingFactor has no default.
    ''' </summary>
    Private Function SetAPI4F2008_1(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal SSLFactor As Double, ByVal ShieldingFactor As Double) As Integer Implements cAutoWind.SetAPI4F2008_1
        Return ObjInner.SetAPI4F2008_1(Name, ExposureFrom, DirAngle, UserZ, TopZ, BottomZ, WindSpeed, SSLFactor, ShieldingFactor)
    End Function
    
    ''' <summary>
    ''' The list matches GetAPI4F2008_1, so only the method name separates the two.
    ''' </summary>
    Private Function GetAPI4F2013(ByVal Name As String, ByRef ExposureFrom As Integer, ByRef DirAngle As Double, ByRef UserZ As Boolean, ByRef TopZ As Double, ByRef BottomZ As Double, ByRef WindSpeed As Double, ByRef SSLFactor As Double, ByRef ShieldingFactor As Double) As Integer Implements cAutoWind.GetAPI4F2013
        Return ObjInner.GetAPI4F2013(Name, ExposureFrom, DirAngle, UserZ, TopZ, BottomZ, WindSpeed, SSLFactor, ShieldingFactor)
    End Function
    
    ''' <summary>
    ''' The list matches SetAPI4F2008_1, and every value is required.
    ''' </summary>
    Private Function SetAPI4F2013(ByVal Name As String, ByVal ExposureFrom As Integer, ByVal DirAngle As Double, ByVal UserZ As Boolean, ByVal TopZ As Double, ByVal BottomZ As Double, ByVal WindSpeed As Double, ByVal SSLFactor As Double, ByVal ShieldingFactor As Double) As Integer Implements cAutoWind.SetAPI4F2013
        Return ObjInner.SetAPI4F2013(Name, ExposureFrom, DirAngle, UserZ, TopZ, BottomZ, WindSpeed, SSLFactor, ShieldingFactor)
    End Function
    
    ''' <summary>
    ''' The overload is chosen at compile time from the argument's declared type. A String-typed
    ''' argument selects the channelName constructor, while a string held in an Object variable
    ''' selects this one.
    ''' </summary>
    Public Sub New(ByVal objInner As Object)
        ' With a literal Nothing, overload resolution picks the String constructor, because String
        ' is the more specific of the two types. Getting this overload with Nothing takes a
        ' variable declared As Object.
        MyBase.New(objInner)
    End Sub
    
    ''' <summary>
    ''' Both constructors only pass their argument to cWrapper. This class declares no fields, so it
    ''' keeps no state of its own beyond what the base holds.
    ''' </summary>
    Public Sub New(ByVal channelName As String)
        ' The channel name is passed to cWrapper unchanged; this class does no checking of it.
        MyBase.New(channelName)
    End Sub
End Class
