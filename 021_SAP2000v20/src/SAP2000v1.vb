' Declares the COM-visible contracts for editing named model definitions: link properties,
' materials and their time-dependent settings, rebar sizes, solid properties, tendon properties
' and frame end releases. Most interfaces pair Get and Set members with mirrored parameter lists.
' Getters hand data back through ByRef scalars and arrays, and setters take the scalars ByVal.
' Every function returns an Integer, and most address their target by a Name string.
' Time-dependent material calls are reached through the TimeDep property of cPropMaterial. The
' Guid and DispId attributes fix the identities that COM clients bind to.
Imports System.Runtime.InteropServices

''' <summary>
''' The Guid sets the interface identifier that compiled COM clients query for, so changing it
''' breaks them. No InterfaceType attribute is given, so interop exposes the interface as dual by
''' default. Early-bound callers therefore use vtable slots in declaration order, and reordering or
''' inserting members shifts those slots.
''' </summary>
<Guid("693f67a3-372a-4f6a-afab-2fc89da6e93a")>
Public Interface cPropLink
    ''' <summary>
    ''' Late-bound callers invoke members by these DispId numbers, not by position. The numbers must
    ''' stay unique within the interface. They need not follow declaration order: DispId 38 and 39
    ''' appear further down before 36 and 37.
    ''' </summary>
    <DispId(1)>
    Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer
    <DispId(2)>
    Function Count(Optional ByVal PropType As eLinkPropType = 0) As Integer
    <DispId(3)>
    Function Delete(ByVal Name As String) As Integer
    <DispId(4)>
    Function GetDamper(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef C() As Double, ByRef CExp() As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer
    <DispId(5)>
    Function GetFrictionIsolator(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Slow() As Double, ByRef Fast() As Double, ByRef Rate() As Double, ByRef Radius() As Double, ByRef Damping As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer
    <DispId(6)>
    Function GetGap(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Dis() As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer
    <DispId(7)>
    Function GetHook(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Dis() As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer
    <DispId(8)>
    Function GetLinear(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef KeCoupled As Boolean, ByRef CeCoupled As Boolean, ByRef Notes As String, ByRef GUID As String) As Integer
    <DispId(9)>
    Function GetMultiLinearElastic(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer
    <DispId(10)>
    Function GetMultiLinearPlastic(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer
    <DispId(11)>
    Function GetMultiLinearPoints(ByVal Name As String, ByVal DOF As Integer, ByRef NumberPoints As Integer, ByRef F() As Double, ByRef D() As Double, ByRef MyType As Integer, ByRef A1 As Double, ByRef A2 As Double, ByRef B1 As Double, ByRef B2 As Double, ByRef Eta As Double) As Integer
    <DispId(12)>
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional ByVal PropType As eLinkPropType = 0) As Integer
    <DispId(13)>
    Function GetPDelta(ByVal Name As String, ByRef Value() As Double) As Integer
    <DispId(14)>
    Function GetPlasticWen(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Yield() As Double, ByRef Ratio() As Double, ByRef Exp() As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer
    <DispId(15)>
    Function GetRubberIsolator(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Yield() As Double, ByRef Ratio() As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer
    <DispId(16)>
    Function GetSpringData(ByVal Name As String, ByRef DefinedForThisLength As Double, ByRef DefinedForThisArea As Double) As Integer
    <DispId(17)>
    Function GetTCFrictionIsolator(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Slow() As Double, ByRef Fast() As Double, ByRef Rate() As Double, ByRef Radius() As Double, ByRef SlowT() As Double, ByRef FastT() As Double, ByRef RateT() As Double, ByRef Kt As Double, ByRef Dis As Double, ByRef Dist As Double, ByRef Damping As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer
    <DispId(18)>
    Function GetTypeOAPI(ByVal Name As String, ByRef PropType As eLinkPropType) As Integer
    <DispId(19)>
    Function GetWeightAndMass(ByVal Name As String, ByRef W As Double, ByRef M As Double, ByRef R1 As Double, ByRef R2 As Double, ByRef R3 As Double) As Integer
    <DispId(20)>
    Function SetDamper(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef C() As Double, ByRef CExp() As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer
    <DispId(21)>
    Function SetFrictionIsolator(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Slow() As Double, ByRef Fast() As Double, ByRef Rate() As Double, ByRef Radius() As Double, ByVal Damping As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer
    <DispId(22)>
    Function SetGap(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Dis() As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer
    <DispId(23)>
    Function SetHook(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Dis() As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer
    <DispId(24)>
    Function SetLinear(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal KeCoupled As Boolean = False, Optional ByVal CeCoupled As Boolean = False, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer
    <DispId(25)>
    Function SetMultiLinearElastic(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer
    <DispId(26)>
    Function SetMultiLinearPlastic(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer
    <DispId(27)>
    Function SetMultiLinearPoints(ByVal Name As String, ByVal DOF As Integer, ByVal NumberPoints As Integer, ByRef F() As Double, ByRef D() As Double, Optional ByVal MyType As Integer = 1, Optional ByVal A1 As Double = 0.0#, Optional ByVal A2 As Double = 0.0#, Optional ByVal B1 As Double = 0.0#, Optional ByVal B2 As Double = 0.0#, Optional ByVal Eta As Double = 0.0#) As Integer
    <DispId(28)>
    Function SetPDelta(ByVal Name As String, ByRef Value() As Double) As Integer
    <DispId(29)>
    Function SetPlasticWen(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Yield() As Double, ByRef Ratio() As Double, ByRef Exp() As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer
    <DispId(30)>
    Function SetRubberIsolator(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Yield() As Double, ByRef Ratio() As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer
    <DispId(31)>
    Function SetSpringData(ByVal Name As String, ByVal DefinedForThisLength As Double, ByVal DefinedForThisArea As Double) As Integer
    <DispId(32)>
    Function SetTCFrictionIsolator(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K() As Double, ByRef Slow() As Double, ByRef Fast() As Double, ByRef Rate() As Double, ByRef Radius() As Double, ByRef SlowT() As Double, ByRef FastT() As Double, ByRef RateT() As Double, ByVal Kt As Double, ByVal Dis As Double, ByVal Dist As Double, ByVal Damping As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer
    <DispId(33)>
    Function SetWeightAndMass(ByVal Name As String, ByVal W As Double, ByVal M As Double, ByVal R1 As Double, ByVal R2 As Double, ByVal R3 As Double) As Integer
    <DispId(34)>
    Function GetDamperBilinear(ByVal Name As String, ByRef dof() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef ke() As Double, ByRef ce() As Double, ByRef k() As Double, ByRef c() As Double, ByRef CY() As Double, ByRef ForceLimit() As Double, ByRef dj2 As Double, ByRef dj3 As Double, ByRef notes As String, ByRef GUID As String) As Integer
    <DispId(35)>
    Function GetDamperFrictionSpring(ByVal Name As String, ByRef dof() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef ke() As Double, ByRef ce() As Double, ByRef k() As Double, ByRef K1() As Double, ByRef K2() As Double, ByRef u0() As Double, ByRef us() As Double, ByRef direction() As Integer, ByRef dj2 As Double, ByRef dj3 As Double, ByRef notes As String, ByRef GUID As String) As Integer
    <DispId(38)>
    Function SetDamperBilinear(ByVal Name As String, ByRef dof() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef ke() As Double, ByRef ce() As Double, ByRef k() As Double, ByRef c() As Double, ByRef CY() As Double, ByRef ForceLimit() As Double, ByVal dj2 As Double, ByVal dj3 As Double, Optional ByVal notes As String = "", Optional ByVal GUID As String = "") As Integer
    <DispId(39)>
    Function SetDamperFrictionSpring(ByVal Name As String, ByRef dof() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef ke() As Double, ByRef ce() As Double, ByRef k() As Double, ByRef K1() As Double, ByRef K2() As Double, ByRef u0() As Double, ByRef us() As Double, ByRef direction() As Integer, ByVal dj2 As Double, ByVal dj3 As Double, Optional ByVal notes As String = "", Optional ByVal GUID As String = "") As Integer
    <DispId(36)>
    Function GetDamperLinearExponential(ByVal Name As String, ByRef dof() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef ke() As Double, ByRef ce() As Double, ByRef k() As Double, ByRef c() As Double, ByRef cexp() As Double, ByRef ForceLimit() As Double, ByRef dj2 As Double, ByRef dj3 As Double, ByRef notes As String, ByRef GUID As String) As Integer
    <DispId(37)>
    Function GetTriplePendulumIsolator(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByRef K1 As Double, ByRef Damping As Double, ByRef K() As Double, ByRef Slow() As Double, ByRef Fast() As Double, ByRef Rate() As Double, ByRef Radius() As Double, ByRef StopDist() As Double, ByRef HeightOut As Double, ByRef HeightIn As Double, ByRef DJ2 As Double, ByRef DJ3 As Double, ByRef Notes As String, ByRef GUID As String) As Integer
    <DispId(40)>
    Function SetDamperLinearExponential(ByVal Name As String, ByRef dof() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef ke() As Double, ByRef ce() As Double, ByRef k() As Double, ByRef c() As Double, ByRef cexp() As Double, ByRef ForceLimit() As Double, ByVal dj2 As Double, ByVal dj3 As Double, Optional ByVal notes As String = "", Optional ByVal GUID As String = "") As Integer
    <DispId(41)>
    Function SetTriplePendulumIsolator(ByVal Name As String, ByRef DOF() As Boolean, ByRef Fixed() As Boolean, ByRef Nonlinear() As Boolean, ByRef Ke() As Double, ByRef Ce() As Double, ByVal K1 As Double, ByVal Damping As Double, ByRef K() As Double, ByRef Slow() As Double, ByRef Fast() As Double, ByRef Rate() As Double, ByRef Radius() As Double, ByRef StopDist() As Double, ByVal HeightOut As Double, ByVal HeightIn As Double, ByVal DJ2 As Double, ByVal DJ3 As Double, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer
End Interface

''' <summary>
''' This Guid fixes the material interface identity. The same dual-interface rule about member order
''' applies as for cPropLink.
''' </summary>
<Guid("88448d42-bb93-473c-9d28-62bc32737679")>
Public Interface cPropMaterial
    <DispId(1)>
    Function AddMaterial(ByRef Name As String, ByVal MatType As eMatType, ByVal Region As String, ByVal Standard As String, ByVal Grade As String, Optional ByVal UserName As String = "") As Integer
    <DispId(2)>
    Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer
    <DispId(3)>
    Function Count(Optional ByVal MatType As eMatType = 0) As Integer
    <DispId(4)>
    Function Delete(ByVal Name As String) As Integer
    <DispId(5)>
    Function GetDamping(ByVal Name As String, ByRef ModalRatio As Double, ByRef ViscousMassCoeff As Double, ByRef ViscousStiffCoeff As Double, ByRef HystereticMassCoeff As Double, ByRef HystereticStiffCoeff As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(6)>
    Function GetMassSource(ByRef MyOption As Integer, ByRef NumberLoads As Integer, ByRef LoadPat() As String, ByRef SF() As Double) As Integer
    <DispId(7)>
    Function GetMaterial(ByVal Name As String, ByRef MatType As eMatType, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    <DispId(8)>
    Function GetMPAnisotropic(ByVal Name As String, ByRef E() As Double, ByRef U() As Double, ByRef A() As Double, ByRef G() As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(9)>
    Function GetMPIsotropic(ByVal Name As String, ByRef E As Double, ByRef U As Double, ByRef A As Double, ByRef G As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(10)>
    Function GetMPOrthotropic(ByVal Name As String, ByRef E() As Double, ByRef U() As Double, ByRef A() As Double, ByRef G() As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(11)>
    Function GetMPUniaxial(ByVal Name As String, ByRef E As Double, ByRef A As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(12)>
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional ByVal MatType As eMatType = 0) As Integer
    <DispId(13)>
    Function GetOConcrete(ByVal Name As String, ByRef Fc As Double, ByRef IsLightweight As Boolean, ByRef FcsFactor As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtFc As Double, ByRef StrainUltimate As Double, ByRef FrictionAngle As Double, ByRef DilatationalAngle As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(14)>
    Function GetOConcrete_1(ByVal Name As String, ByRef Fc As Double, ByRef IsLightweight As Boolean, ByRef FcsFactor As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtFc As Double, ByRef StrainUltimate As Double, ByRef FinalSlope As Double, ByRef FrictionAngle As Double, ByRef DilatationalAngle As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(15)>
    Function GetONoDesign(ByVal Name As String, ByRef FrictionAngle As Double, ByRef DilatationalAngle As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(16)>
    Function GetORebar(ByVal Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef EFy As Double, ByRef EFu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtHardening As Double, ByRef StrainUltimate As Double, ByRef UseCaltransSSDefaults As Boolean, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(17)>
    Function GetORebar_1(ByVal Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef EFy As Double, ByRef EFu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtHardening As Double, ByRef StrainUltimate As Double, ByRef FinalSlope As Double, ByRef UseCaltransSSDefaults As Boolean, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(18)>
    Function GetOSteel(ByVal Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef EFy As Double, ByRef EFu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtHardening As Double, ByRef StrainAtMaxStress As Double, ByRef StrainAtRupture As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(19)>
    Function GetOSteel_1(ByVal Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef EFy As Double, ByRef EFu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtHardening As Double, ByRef StrainAtMaxStress As Double, ByRef StrainAtRupture As Double, ByRef FinalSlope As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(20)>
    Function GetOTendon(ByVal Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(21)>
    Function GetOTendon_1(ByVal Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef FinalSlope As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(22)>
    Function GetSSCurve(ByVal Name As String, ByRef NumberPoints As Integer, ByRef PointID() As Integer, ByRef Strain() As Double, ByRef Stress() As Double, Optional ByVal SectName As String = "", Optional ByVal RebarArea As Double = 0.0#, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(23)>
    Function GetTemp(ByVal Name As String, ByRef NumberItems As Integer, ByRef Temp() As Double) As Integer
    <DispId(53)>
    Function GetTypeOAPI(ByVal Name As String, ByRef MatType As eMatType, ByRef SymType As Integer) As Integer
    <DispId(25)>
    Function GetWeightAndMass(ByVal Name As String, ByRef W As Double, ByRef M As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(26)>
    Function SetDamping(ByVal Name As String, ByVal ModalRatio As Double, ByVal ViscousMassCoeff As Double, ByVal ViscousStiffCoeff As Double, ByVal HystereticMassCoeff As Double, ByVal HystereticStiffCoeff As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(27)>
    Function SetMassSource(ByVal MyOption As Integer, ByVal NumberLoads As Integer, ByRef LoadPat() As String, ByRef SF() As Double) As Integer
    <DispId(28)>
    Function SetMaterial(ByVal Name As String, ByVal MatType As eMatType, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer
    <DispId(29)>
    Function SetMPAnisotropic(ByVal Name As String, ByRef E() As Double, ByRef U() As Double, ByRef A() As Double, ByRef G() As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(30)>
    Function SetMPIsotropic(ByVal Name As String, ByVal E As Double, ByVal U As Double, ByVal A As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(31)>
    Function SetMPOrthotropic(ByVal Name As String, ByRef E() As Double, ByRef U() As Double, ByRef A() As Double, ByRef G() As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(32)>
    Function SetMPUniaxial(ByVal Name As String, ByVal E As Double, ByVal A As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(33)>
    Function SetOConcrete(ByVal Name As String, ByVal Fc As Double, ByVal IsLightweight As Boolean, ByVal FcsFactor As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, ByVal StrainAtFc As Double, ByVal StrainUltimate As Double, Optional ByVal FrictionAngle As Double = 0.0#, Optional ByVal DilatationalAngle As Double = 0.0#, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(34)>
    Function SetOConcrete_1(ByVal Name As String, ByVal Fc As Double, ByVal IsLightweight As Boolean, ByVal FcsFactor As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, ByVal StrainAtFc As Double, ByVal StrainUltimate As Double, ByVal FinalSlope As Double, Optional ByVal FrictionAngle As Double = 0.0#, Optional ByVal DilatationalAngle As Double = 0.0#, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(35)>
    Function SetONoDesign(ByVal Name As String, Optional ByVal FrictionAngle As Double = 0.0#, Optional ByVal DilatationalAngle As Double = 0.0#, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(36)>
    Function SetORebar(ByVal Name As String, ByVal Fy As Double, ByVal Fu As Double, ByVal EFy As Double, ByVal EFu As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, ByVal StrainAtHardening As Double, ByVal StrainUltimate As Double, ByVal UseCaltransSSDefaults As Boolean, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(37)>
    Function SetORebar_1(ByVal Name As String, ByVal Fy As Double, ByVal Fu As Double, ByVal EFy As Double, ByVal EFu As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, ByVal StrainAtHardening As Double, ByVal StrainUltimate As Double, ByVal FinalSlope As Double, ByVal UseCaltransSSDefaults As Boolean, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(38)>
    Function SetOSteel(ByVal Name As String, ByVal Fy As Double, ByVal Fu As Double, ByVal EFy As Double, ByVal EFu As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, ByVal StrainAtHardening As Double, ByVal StrainAtMaxStress As Double, ByVal StrainAtRupture As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(39)>
    Function SetOSteel_1(ByVal Name As String, ByVal Fy As Double, ByVal Fu As Double, ByVal EFy As Double, ByVal EFu As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, ByVal StrainAtHardening As Double, ByVal StrainAtMaxStress As Double, ByVal StrainAtRupture As Double, ByVal FinalSlope As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(40)>
    Function SetOTendon(ByVal Name As String, ByVal Fy As Double, ByVal Fu As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(41)>
    Function SetOTendon_1(ByVal Name As String, ByVal Fy As Double, ByVal Fu As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, ByVal FinalSlope As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(42)>
    Function SetSSCurve(ByVal Name As String, ByVal NumberPoints As Integer, ByRef PointID() As Integer, ByRef Strain() As Double, ByRef Stress() As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(43)>
    Function SetTemp(ByVal Name As String, ByVal NumberItems As Integer, ByRef Temp() As Double) As Integer
    <DispId(44)>
    Function SetWeightAndMass(ByVal Name As String, ByVal MyOption As Integer, ByVal Value As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(45)>
    ReadOnly Property TimeDep() As cPropMaterialTD
    <DispId(48)>
    Function AddQuick(ByRef Name As String, ByVal MatType As eMatType, Optional ByVal SteelType As eMatTypeSteel = eMatTypeSteel.ASTM_A992_Fy50, Optional ByVal ConcreteType As eMatTypeConcrete = eMatTypeConcrete.FC4000_NormalWeight, Optional ByVal AluminumType As eMatTypeAluminum = eMatTypeAluminum.SubType_6061_T6, Optional ByVal ColdFormedType As eMatTypeColdFormed = eMatTypeColdFormed.ASTM_A653SQGr50, Optional ByVal RebarType As eMatTypeRebar = eMatTypeRebar.ASTM_A615Gr60, Optional ByVal TendonType As eMatTypeTendon = eMatTypeTendon.ASTM_A416Gr270, Optional ByVal UserName As String = "") As Integer
    <DispId(49)>
    Function GetOAluminum(ByVal Name As String, ByRef MyType As Integer, ByRef Alloy As String, ByRef Fcy As Double, ByRef Fty As Double, ByRef Ftu As Double, ByRef Fsu As Double, ByRef SSHysType As Integer, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(50)>
    Function GetOColdFormed(ByVal Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef SSHysType As Integer, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(54)>
    Function GetOConcrete_2(ByVal Name As String, ByRef Fc As Double, ByRef eFc As Double, ByRef IsLightweight As Boolean, ByRef FcsFactor As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtFc As Double, ByRef StrainUltimate As Double, ByRef FinalSlope As Double, ByRef FrictionAngle As Double, ByRef DilatationalAngle As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(51)>
    Function SetOAluminum(ByVal Name As String, ByVal MyType As Integer, ByVal Alloy As String, ByVal Fcy As Double, ByVal Fty As Double, ByVal Ftu As Double, ByVal Fsu As Double, ByVal SSHysType As Integer, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(52)>
    Function SetOColdFormed(ByVal Name As String, ByVal Fy As Double, ByVal Fu As Double, ByVal SSHysType As Integer, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(55)>
    Function SetOConcrete_2(ByVal Name As String, ByVal Fc As Double, ByVal eFc As Double, ByVal IsLightweight As Boolean, ByVal FcsFactor As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, ByVal StrainAtFc As Double, ByVal StrainUltimate As Double, ByVal FinalSlope As Double, Optional ByVal FrictionAngle As Double = 0.0#, Optional ByVal DilatationalAngle As Double = 0.0#, Optional ByVal Temp As Double = 0.0#) As Integer
    ' Members of the newer edition that the bridge API (003) implements; DispIds follow on.
    <System.Runtime.InteropServices.DispId(56)> Function GetCoupledModelType(cPropMaterial_Name As String, ByRef cPropMaterial_MatCoupledType As eMatCoupledType, Optional cPropMaterial_Temp As Double = 0) As Integer
    ''' <summary>
    ''' Parameters without ByVal or ByRef are ByVal in VB, so cPropMaterial_Name is an input while
    ''' the flagged outputs are ByRef. Each Use flag is paired with the modulus or ratio that
    ''' follows it.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(57)> Function GetVonMisesPlasticityParameters(cPropMaterial_Name As String, ByRef cPropMaterial_UseIsoLinHardening As Boolean, ByRef cPropMaterial_IsoLinHardeningModulus As Double, ByRef cPropMaterial_UseIsoNLHardening As Boolean, ByRef cPropMaterial_IsoNLUltimateStressRatio As Double, ByRef cPropMaterial_IsoNLHardeningRate As Double, ByRef cPropMaterial_UseKinLinHardening As Boolean, ByRef cPropMaterial_KinLinHardeningModulus As Double, ByRef cPropMaterial_YieldStress As Double, Optional cPropMaterial_Temp As Double = 0) As Integer
    ''' <summary>
    ''' The enum is ByVal here, while the getter returns it ByRef. Temp defaults to 0 in both.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(58)> Function SetCoupledModelType(cPropMaterial_Name As String, cPropMaterial_MatCoupledType As eMatCoupledType, Optional cPropMaterial_Temp As Double = 0) As Integer
    ''' <summary>
    ''' YieldStress is optional on this setter, defaulting to 0, but it is an always-returned ByRef
    ''' output in the getter.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(59)> Function SetVonMisesPlasticityParameters(cPropMaterial_Name As String, cPropMaterial_UseIsoLinHardening As Boolean, cPropMaterial_IsoLinHardeningModulus As Double, cPropMaterial_UseIsoNLHardening As Boolean, cPropMaterial_IsoNLUltimateStressRatio As Double, cPropMaterial_IsoNLHardeningRate As Double, cPropMaterial_UseKinLinHardening As Boolean, cPropMaterial_KinLinHardeningModulus As Double, Optional cPropMaterial_YieldStress As Double = 0, Optional cPropMaterial_Temp As Double = 0) As Integer
End Interface

''' <summary>
''' This interface is reached through cPropMaterial.TimeDep. Every member takes a material Name and
''' an optional Temp that defaults to 0.0.
''' </summary>
<Guid("e80391dc-3d6f-472e-8f71-8cec2b44a9fc")>
Public Interface cPropMaterialTD
    ''' <summary>
    ''' UseSeries is declared Integer, not Boolean, next to the Boolean Consider flags.
    ''' NumberSeriesTerms comes back alongside it.
    ''' </summary>
    <DispId(1)>
    Function GetConcreteCEBFIP90(ByVal Name As String, ByRef ConsiderConcreteAge As Boolean, ByRef ConsiderConcreteCreep As Boolean, ByRef ConsiderConcreteShrinkage As Boolean, ByRef CEBFIPsCoefficient As Double, ByRef RelativeHumidity As Double, ByRef NotionalSize As Double, ByRef ShrinkageCoefficient As Double, ByRef ShrinkageStartAge As Double, ByRef UseSeries As Integer, ByRef NumberSeriesTerms As Integer, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(2)>
    Function GetTendonCEBFIP90(ByVal Name As String, ByRef ConsiderSteelRelaxation As Boolean, ByRef CEBFIPClass As Integer, ByRef UseSeries As Integer, ByRef NumberSeriesTerms As Integer, Optional ByVal Temp As Double = 0.0#) As Integer
    ''' <summary>
    ''' The order and types match GetConcreteCEBFIP90 exactly, so a read-modify-write call can reuse
    ''' the same variables.
    ''' </summary>
    <DispId(3)>
    Function SetConcreteCEBFIP90(ByVal Name As String, ByVal ConsiderConcreteAge As Boolean, ByVal ConsiderConcreteCreep As Boolean, ByVal ConsiderConcreteShrinkage As Boolean, ByVal CEBFIPsCoefficient As Double, ByVal RelativeHumidity As Double, ByVal NotionalSize As Double, ByVal ShrinkageCoefficient As Double, ByVal ShrinkageStartAge As Double, ByVal UseSeries As Integer, ByVal NumberSeriesTerms As Integer, Optional ByVal Temp As Double = 0.0#) As Integer
    ''' <summary>
    ''' CEBFIPClass and UseSeries are Integers, matching the getter.
    ''' </summary>
    <DispId(4)>
    Function SetTendonCEBFIP90(ByVal Name As String, ByVal ConsiderSteelRelaxation As Boolean, ByVal CEBFIPClass As Integer, ByVal UseSeries As Integer, ByVal NumberSeriesTerms As Integer, Optional ByVal Temp As Double = 0.0#) As Integer
    ''' <summary>
    ''' Three scale factors are returned for age, creep and shrinkage, and SetConcreteScaleFactors
    ''' takes them ByVal in that order.
    ''' </summary>
    <DispId(5)>
    Function GetConcreteScaleFactors(ByVal Name As String, ByRef ScaleFactorAge As Double, ByRef ScaleFactorCreep As Double, ByRef ScaleFactorShrinkage As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(6)>
    Function SetConcreteScaleFactors(ByVal Name As String, ByVal ScaleFactorAge As Double, ByVal ScaleFactorCreep As Double, ByVal ScaleFactorShrinkage As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    ''' <summary>
    ''' Tendons have a single relaxation scale factor here, with the same trailing optional Temp.
    ''' </summary>
    <DispId(7)>
    Function GetTendonScaleFactors(ByVal Name As String, ByRef ScaleFactorRelaxation As Double, Optional ByVal Temp As Double = 0.0#) As Integer
    <DispId(8)>
    Function SetTendonScaleFactors(ByVal Name As String, ByVal ScaleFactorRelaxation As Double, Optional ByVal Temp As Double = 0.0#) As Integer
End Interface

''' <summary>
''' This Guid identifies the rebar interface; members after DispId 1 continue the numbering from 2
''' to 7.
''' </summary>
<Guid("894bc6e5-1887-45b5-aad6-6bd51a7a2294")>
Public Interface cPropRebar
    ''' <summary>
    ''' This has the same signature as GetProp with DispId 5. Both take Name and return Area and
    ''' Diameter ByRef.
    ''' </summary>
    <DispId(1)>
    Function GetRebarProps(ByVal Name As String, ByRef Area As Double, ByRef Diameter As Double) As Integer
    ' Members of the newer edition that the bridge API (003) implements; DispIds follow on.
    <System.Runtime.InteropServices.DispId(2)> Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer
    ''' <summary>
    ''' Count takes no type filter here, unlike the link and material counts.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(3)> Function Count() As Integer
    <System.Runtime.InteropServices.DispId(4)> Function Delete(ByVal Name As String) As Integer
    <System.Runtime.InteropServices.DispId(5)> Function GetProp(ByVal Name As String, ByRef Area As Double, ByRef Diameter As Double) As Integer
    <System.Runtime.InteropServices.DispId(6)> Function SetProp(ByVal Name As String, ByVal Area As Double, ByVal Diameter As Double) As Integer
    ''' <summary>
    ''' NumberNames and MyName are both written back, with no optional filter.
    ''' </summary>
    <System.Runtime.InteropServices.DispId(7)> Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
End Interface

''' <summary>
''' The solid interface uses consecutive DispIds 1 to 6, in the same order as the tendon and release
''' interfaces.
''' </summary>
<Guid("31cd734a-7612-4eeb-a4aa-698a735c25ca")>
Public Interface cPropSolid
    <DispId(1)>
    Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer
    <DispId(2)>
    Function Count() As Integer
    <DispId(3)>
    Function Delete(ByVal Name As String) As Integer
    <DispId(4)>
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
    ''' <summary>
    ''' MatProp is a material name string, and A, B and C are scalar outputs alongside the
    ''' Incompatible flag, Color, Notes and GUID.
    ''' </summary>
    <DispId(5)>
    Function GetProp(ByVal Name As String, ByRef MatProp As String, ByRef A As Double, ByRef B As Double, ByRef C As Double, ByRef Incompatible As Boolean, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    ''' <summary>
    ''' Color defaults to -1 and Notes and GUID to empty strings, as in the material and tendon
    ''' setters.
    ''' </summary>
    <DispId(6)>
    Function SetProp(ByVal Name As String, ByVal MatProp As String, ByVal A As Double, ByVal B As Double, ByVal C As Double, ByVal Incompatible As Boolean, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer
End Interface

<Guid("53b6138e-0f1b-4b6c-8400-f7ea4dd0cbc1")>
Public Interface cPropTendon
    <DispId(1)>
    Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer
    <DispId(2)>
    Function Count() As Integer
    <DispId(3)>
    Function Delete(ByVal Name As String) As Integer
    <DispId(4)>
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
    ''' <summary>
    ''' ModelingOption is returned as a plain Integer between MatProp and Area.
    ''' </summary>
    <DispId(5)>
    Function GetProp(ByVal Name As String, ByRef MatProp As String, ByRef ModelingOption As Integer, ByRef Area As Double, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer
    ''' <summary>
    ''' The order mirrors GetProp, and only Color, Notes and GUID are optional.
    ''' </summary>
    <DispId(6)>
    Function SetProp(ByVal Name As String, ByVal MatProp As String, ByVal ModelingOption As Integer, ByVal Area As Double, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer
End Interface

''' <summary>
''' This interface keeps the same ChangeName, Count, Delete and GetNameList shape as the solid and
''' tendon interfaces.
''' </summary>
<Guid("4a724f7f-d7fc-4d0d-a691-e49dc437bd05")>
Public Interface cReleaseFrame
    <DispId(1)>
    Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer
    <DispId(2)>
    Function Count() As Integer
    <DispId(3)>
    Function Delete(ByVal Name As String) As Integer
    <DispId(4)>
    Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer
    ''' <summary>
    ''' II and JJ are Boolean arrays and StartValue and EndValue are Double arrays, all ByRef
    ''' outputs.
    ''' </summary>
    <DispId(5)>
    Function GetReleases(ByVal Name As String, ByRef II() As Boolean, ByRef JJ() As Boolean, ByRef StartValue() As Double, ByRef EndValue() As Double) As Integer
    ''' <summary>
    ''' All four arrays remain ByRef in the setter, so the callee receives references to the
    ''' caller's arrays rather than copies passed ByVal.
    ''' </summary>
    <DispId(6)>
    Function SetReleases(ByVal Name As String, ByRef II() As Boolean, ByRef JJ() As Boolean, ByRef StartValue() As Double, ByRef EndValue() As Double) As Integer
End Interface
