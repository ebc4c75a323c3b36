''' <summary>
''' Exposes a cPropMaterial by relaying each member it implements to the inner object held by its
''' cWrapper base, and returns the inner call's integer result unchanged. Each method is Private and
''' bound with Implements, so callers reach it only through a cPropMaterial reference. Four methods
''' first call CheckVersionMethod: GetCoupledModelType, SetCoupledModelType and the two von Mises
''' plasticity methods. When that call returns True they return -99 without touching the inner
''' object. The rest forward their arguments in declaration order. TimeDep builds a wPropMaterialTD
''' over the inner object's own TimeDep on first read and keeps it in m_TimeDep for later reads.
''' </summary>
Friend Class wPropMaterial
    Inherits cWrapper(Of cPropMaterial)
    Implements cPropMaterial

    ''' <summary>
    ''' Hands the inner object and version to the cWrapper base. This class stores neither itself,
    ''' and its methods reach the inner object through ObjInner.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

#Region "Methods"
    ''' <summary>
    ''' Name is ByRef, so any value the inner AddMaterial stores in it is visible to the caller
    ''' afterward. UserName becomes an empty string when omitted, and the result is passed back
    ''' without being checked here.
    ''' </summary>
    Private Function AddMaterial(ByRef Name As String, MatType As eMatType, Region As String, Standard As String, Grade As String, Optional UserName As String = "") As Integer Implements cPropMaterial.AddMaterial
        Return ObjInner.AddMaterial(Name, MatType, Region, Standard, Grade, UserName)
    End Function
    ''' <summary>
    ''' Both names are passed on in order, old then new. No test for a missing or duplicate name is
    ''' made here, so any such handling belongs to the inner object.
    ''' </summary>
    Private Function ChangeName(Name As String, NewName As String) As Integer Implements cPropMaterial.ChangeName
        Return ObjInner.ChangeName(Name, NewName)
    End Function
    ''' <summary>
    ''' When MatType is omitted, the inner Count still receives an explicit argument: the enum value
    ''' built from 0.
    ''' </summary>
    Private Function Count(Optional MatType As eMatType = CType(0, eMatType)) As Integer Implements cPropMaterial.Count
        Return ObjInner.Count(MatType)
    End Function
    ''' <summary>
    ''' The wrapper keeps no list of names, so nothing here needs updating when the inner object
    ''' removes a material.
    ''' </summary>
    Private Function Delete(Name As String) As Integer Implements cPropMaterial.Delete
        Return ObjInner.Delete(Name)
    End Function
    ''' <summary>
    ''' The five coefficients are ByRef outputs read back from one inner call. Temp is forwarded
    ''' even when omitted, so the inner object always receives an explicit temperature, 0 by
    ''' default.
    ''' </summary>
    Private Function GetDamping(Name As String, ByRef ModalRatio As Double, ByRef ViscousMassCoeff As Double, ByRef ViscousStiffCoeff As Double, ByRef HystereticMassCoeff As Double, ByRef HystereticStiffCoeff As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetDamping
        Return ObjInner.GetDamping(Name, ModalRatio, ViscousMassCoeff, ViscousStiffCoeff, HystereticMassCoeff, HystereticStiffCoeff, Temp)
    End Function
    ''' <summary>
    ''' Unlike the per-material getters, this one takes no Name. All four parameters are ByRef, so
    ''' the inner call can set the count and also replace the caller's LoadPat and SF array
    ''' references.
    ''' </summary>
    Private Function GetMassSource(ByRef MyOption As Integer, ByRef NumberLoads As Integer, ByRef LoadPat() As String, ByRef SF() As Double) As Integer Implements cPropMaterial.GetMassSource
        Return ObjInner.GetMassSource(MyOption, NumberLoads, LoadPat, SF)
    End Function
    ''' <summary>
    ''' MatType, Color, Notes and GUID come back through ByRef. Name is ByVal, so this lookup cannot
    ''' change the caller's string variable.
    ''' </summary>
    Private Function GetMaterial(Name As String, ByRef MatType As eMatType, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropMaterial.GetMaterial
        Return ObjInner.GetMaterial(Name, MatType, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' E, U, A and G are ByRef arrays, so the inner call may hand back arrays of any length. The
    ''' wrapper imposes none.
    ''' </summary>
    Private Function GetMPAnisotropic(Name As String, ByRef E() As Double, ByRef U() As Double, ByRef A() As Double, ByRef G() As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetMPAnisotropic
        Return ObjInner.GetMPAnisotropic(Name, E, U, A, G, Temp)
    End Function
    ''' <summary>
    ''' Scalar counterpart of the anisotropic getter: the same four outputs, each a single Double
    ''' passed ByRef.
    ''' </summary>
    Private Function GetMPIsotropic(Name As String, ByRef E As Double, ByRef U As Double, ByRef A As Double, ByRef G As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetMPIsotropic
        Return ObjInner.GetMPIsotropic(Name, E, U, A, G, Temp)
    End Function
    ''' <summary>
    ''' Same shape as GetMPAnisotropic, with four ByRef arrays and Temp defaulting to 0. The two
    ''' differ only in which inner method receives the call.
    ''' </summary>
    Private Function GetMPOrthotropic(Name As String, ByRef E() As Double, ByRef U() As Double, ByRef A() As Double, ByRef G() As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetMPOrthotropic
        Return ObjInner.GetMPOrthotropic(Name, E, U, A, G, Temp)
    End Function
    ''' <summary>
    ''' Only E and A are ByRef outputs here, two values rather than four.
    ''' </summary>
    Private Function GetMPUniaxial(Name As String, ByRef E As Double, ByRef A As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetMPUniaxial
        Return ObjInner.GetMPUniaxial(Name, E, A, Temp)
    End Function
    ''' <summary>
    ''' NumberNames and MyName are filled by the inner call through ByRef. MatType defaults to the
    ''' enum value built from 0, as in Count, so both calls receive the same filter value when the
    ''' argument is omitted.
    ''' </summary>
    Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional MatType As eMatType = CType(0, eMatType)) As Integer Implements cPropMaterial.GetNameList
        Return ObjInner.GetNameList(NumberNames, MyName, MatType)
    End Function
    ''' <summary>
    ''' Nine ByRef outputs come back positionally, and many adjacent ones share a type. A swapped
    ''' pair in this forwarded call would therefore compile and silently exchange values, so the
    ''' order must match the signature exactly.
    ''' </summary>
    Private Function GetOConcrete(Name As String, ByRef Fc As Double, ByRef IsLightweight As Boolean, ByRef FcsFactor As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtFc As Double, ByRef StrainUltimate As Double, ByRef FrictionAngle As Double, ByRef DilatationalAngle As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetOConcrete
        Return ObjInner.GetOConcrete(Name, Fc, IsLightweight, FcsFactor, SSType, SSHysType, StrainAtFc, StrainUltimate, FrictionAngle, DilatationalAngle, Temp)
    End Function
    ''' <summary>
    ''' Differs from GetOConcrete only by the extra FinalSlope output, placed between StrainUltimate
    ''' and FrictionAngle. That position has to be kept in the forwarded call for the same
    ''' positional reason.
    ''' </summary>
    Private Function GetOConcrete_1(Name As String, ByRef Fc As Double, ByRef IsLightweight As Boolean, ByRef FcsFactor As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtFc As Double, ByRef StrainUltimate As Double, ByRef FinalSlope As Double, ByRef FrictionAngle As Double, ByRef DilatationalAngle As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetOConcrete_1
        Return ObjInner.GetOConcrete_1(Name, Fc, IsLightweight, FcsFactor, SSType, SSHysType, StrainAtFc, StrainUltimate, FinalSlope, FrictionAngle, DilatationalAngle, Temp)
    End Function
    ''' <summary>
    ''' Only the two angles come back. Temp is passed through as given or as its 0 default.
    ''' </summary>
    Private Function GetONoDesign(Name As String, ByRef FrictionAngle As Double, ByRef DilatationalAngle As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetONoDesign
        Return ObjInner.GetONoDesign(Name, FrictionAngle, DilatationalAngle, Temp)
    End Function
    ''' <summary>
    ''' UseCaltransSSDefaults is a ByRef Boolean output returned alongside eight numeric outputs,
    ''' all copied back from the inner GetORebar.
    ''' </summary>
    Private Function GetORebar(Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef EFy As Double, ByRef EFu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtHardening As Double, ByRef StrainUltimate As Double, ByRef UseCaltransSSDefaults As Boolean, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetORebar
        Return ObjInner.GetORebar(Name, Fy, Fu, EFy, EFu, SSType, SSHysType, StrainAtHardening, StrainUltimate, UseCaltransSSDefaults, Temp)
    End Function
    ''' <summary>
    ''' Compared with GetORebar, FinalSlope is inserted just before UseCaltransSSDefaults. Both
    ''' variants are implemented, so callers of either interface member are served.
    ''' </summary>
    Private Function GetORebar_1(Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef EFy As Double, ByRef EFu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtHardening As Double, ByRef StrainUltimate As Double, ByRef FinalSlope As Double, ByRef UseCaltransSSDefaults As Boolean, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetORebar_1
        Return ObjInner.GetORebar_1(Name, Fy, Fu, EFy, EFu, SSType, SSHysType, StrainAtHardening, StrainUltimate, FinalSlope, UseCaltransSSDefaults, Temp)
    End Function
    ''' <summary>
    ''' Three strain outputs follow the two integer curve-type outputs. All ten values are ByRef and
    ''' are written only by the inner call, never by the wrapper.
    ''' </summary>
    Private Function GetOSteel(Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef EFy As Double, ByRef EFu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtHardening As Double, ByRef StrainAtMaxStress As Double, ByRef StrainAtRupture As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetOSteel
        Return ObjInner.GetOSteel(Name, Fy, Fu, EFy, EFu, SSType, SSHysType, StrainAtHardening, StrainAtMaxStress, StrainAtRupture, Temp)
    End Function
    ''' <summary>
    ''' GetOSteel plus a trailing FinalSlope output ahead of Temp.
    ''' </summary>
    Private Function GetOSteel_1(Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef EFy As Double, ByRef EFu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtHardening As Double, ByRef StrainAtMaxStress As Double, ByRef StrainAtRupture As Double, ByRef FinalSlope As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetOSteel_1
        Return ObjInner.GetOSteel_1(Name, Fy, Fu, EFy, EFu, SSType, SSHysType, StrainAtHardening, StrainAtMaxStress, StrainAtRupture, FinalSlope, Temp)
    End Function
    ''' <summary>
    ''' Returns two Double and two Integer outputs, the fewest among the design-type getters.
    ''' </summary>
    Private Function GetOTendon(Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetOTendon
        Return ObjInner.GetOTendon(Name, Fy, Fu, SSType, SSHysType, Temp)
    End Function
    ''' <summary>
    ''' GetOTendon with FinalSlope appended before Temp.
    ''' </summary>
    Private Function GetOTendon_1(Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef FinalSlope As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetOTendon_1
        Return ObjInner.GetOTendon_1(Name, Fy, Fu, SSType, SSHysType, FinalSlope, Temp)
    End Function
    ''' <summary>
    ''' SectName and RebarArea default to an empty string and 0 and are forwarded as given.
    ''' NumberPoints and the PointID, Strain and Stress arrays are ByRef, so the inner call decides
    ''' how many points come back.
    ''' </summary>
    Private Function GetSSCurve(Name As String, ByRef NumberPoints As Integer, ByRef PointID() As Integer, ByRef Strain() As Double, ByRef Stress() As Double, Optional SectName As String = "", Optional RebarArea As Double = 0, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetSSCurve
        Return ObjInner.GetSSCurve(Name, NumberPoints, PointID, Strain, Stress, SectName, RebarArea, Temp)
    End Function
    ''' <summary>
    ''' NumberItems and the Temp array are ByRef outputs. Here Temp is an array filled by the call,
    ''' not the optional scalar the other getters take.
    ''' </summary>
    Private Function GetTemp(Name As String, ByRef NumberItems As Integer, ByRef Temp() As Double) As Integer Implements cPropMaterial.GetTemp
        Return ObjInner.GetTemp(Name, NumberItems, Temp)
    End Function
    ''' <summary>
    ''' Reports MatType and the integer SymType through ByRef for the named material.
    ''' </summary>
    Private Function GetTypeOAPI(Name As String, ByRef MatType As eMatType, ByRef SymType As Integer) As Integer Implements cPropMaterial.GetTypeOAPI
        Return ObjInner.GetTypeOAPI(Name, MatType, SymType)
    End Function
    ''' <summary>
    ''' W and M are both read back from one inner call. The wrapper derives neither from the other.
    ''' </summary>
    Private Function GetWeightAndMass(Name As String, ByRef W As Double, ByRef M As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetWeightAndMass
        Return ObjInner.GetWeightAndMass(Name, W, M, Temp)
    End Function
    ''' <summary>
    ''' Setter mirror of GetDamping. The five coefficients are ByVal here, so this call never
    ''' modifies the caller's variables.
    ''' </summary>
    Private Function SetDamping(Name As String, ModalRatio As Double, ViscousMassCoeff As Double, ViscousStiffCoeff As Double, HystereticMassCoeff As Double, HystereticStiffCoeff As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetDamping
        Return ObjInner.SetDamping(Name, ModalRatio, ViscousMassCoeff, ViscousStiffCoeff, HystereticMassCoeff, HystereticStiffCoeff, Temp)
    End Function
    ''' <summary>
    ''' MyOption and NumberLoads are ByVal, but LoadPat and SF stay ByRef, so the inner call could
    ''' replace the caller's array references even on this setter.
    ''' </summary>
    Private Function SetMassSource(MyOption As Integer, NumberLoads As Integer, ByRef LoadPat() As String, ByRef SF() As Double) As Integer Implements cPropMaterial.SetMassSource
        Return ObjInner.SetMassSource(MyOption, NumberLoads, LoadPat, SF)
    End Function
    ''' <summary>
    ''' Color defaults to -1, and Notes and GUID to empty strings. These defaults are forwarded as
    ''' ordinary values, so the inner call cannot tell an omitted argument from an explicit one.
    ''' </summary>
    Private Function SetMaterial(Name As String, MatType As eMatType, Optional Color As Integer = -1, Optional Notes As String = "", Optional GUID As String = "") As Integer Implements cPropMaterial.SetMaterial
        Return ObjInner.SetMaterial(Name, MatType, Color, Notes, GUID)
    End Function
    ''' <summary>
    ''' The arrays stay ByRef on this setter, so the caller's array variables are open to
    ''' reassignment by the inner call.
    ''' </summary>
    Private Function SetMPAnisotropic(Name As String, ByRef E() As Double, ByRef U() As Double, ByRef A() As Double, ByRef G() As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetMPAnisotropic
        Return ObjInner.SetMPAnisotropic(Name, E, U, A, G, Temp)
    End Function
    ''' <summary>
    ''' Takes E, U and A but no G, although GetMPIsotropic returns G as well. Exactly these three
    ''' values, plus Temp, are forwarded.
    ''' </summary>
    Private Function SetMPIsotropic(Name As String, E As Double, U As Double, A As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetMPIsotropic
        Return ObjInner.SetMPIsotropic(Name, E, U, A, Temp)
    End Function
    ''' <summary>
    ''' Same four ByRef arrays and Temp as SetMPAnisotropic, sent to the orthotropic inner method
    ''' instead.
    ''' </summary>
    Private Function SetMPOrthotropic(Name As String, ByRef E() As Double, ByRef U() As Double, ByRef A() As Double, ByRef G() As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetMPOrthotropic
        Return ObjInner.SetMPOrthotropic(Name, E, U, A, G, Temp)
    End Function
    ''' <summary>
    ''' Two ByVal values, E and A, plus Temp.
    ''' </summary>
    Private Function SetMPUniaxial(Name As String, E As Double, A As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetMPUniaxial
        Return ObjInner.SetMPUniaxial(Name, E, A, Temp)
    End Function
    ''' <summary>
    ''' FrictionAngle, DilatationalAngle and Temp default to 0. All eleven values are forwarded
    ''' positionally, in the same order GetOConcrete returns them.
    ''' </summary>
    Private Function SetOConcrete(Name As String, Fc As Double, IsLightweight As Boolean, FcsFactor As Double, SSType As Integer, SSHysType As Integer, StrainAtFc As Double, StrainUltimate As Double, Optional FrictionAngle As Double = 0, Optional DilatationalAngle As Double = 0, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetOConcrete
        Return ObjInner.SetOConcrete(Name, Fc, IsLightweight, FcsFactor, SSType, SSHysType, StrainAtFc, StrainUltimate, FrictionAngle, DilatationalAngle, Temp)
    End Function
    ''' <summary>
    ''' FinalSlope is required here and sits before the optional angles, matching the order of
    ''' GetOConcrete_1.
    ''' </summary>
    Private Function SetOConcrete_1(Name As String, Fc As Double, IsLightweight As Boolean, FcsFactor As Double, SSType As Integer, SSHysType As Integer, StrainAtFc As Double, StrainUltimate As Double, FinalSlope As Double, Optional FrictionAngle As Double = 0, Optional DilatationalAngle As Double = 0, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetOConcrete_1
        Return ObjInner.SetOConcrete_1(Name, Fc, IsLightweight, FcsFactor, SSType, SSHysType, StrainAtFc, StrainUltimate, FinalSlope, FrictionAngle, DilatationalAngle, Temp)
    End Function
    ''' <summary>
    ''' Every argument after Name defaults to 0. For example, SetONoDesign(Name) alone forwards
    ''' Name, 0, 0, 0.
    ''' </summary>
    Private Function SetONoDesign(Name As String, Optional FrictionAngle As Double = 0, Optional DilatationalAngle As Double = 0, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetONoDesign
        Return ObjInner.SetONoDesign(Name, FrictionAngle, DilatationalAngle, Temp)
    End Function
    ''' <summary>
    ''' Only Temp is optional. UseCaltransSSDefaults must be supplied and is forwarded last before
    ''' Temp.
    ''' </summary>
    Private Function SetORebar(Name As String, Fy As Double, Fu As Double, EFy As Double, EFu As Double, SSType As Integer, SSHysType As Integer, StrainAtHardening As Double, StrainUltimate As Double, UseCaltransSSDefaults As Boolean, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetORebar
        Return ObjInner.SetORebar(Name, Fy, Fu, EFy, EFu, SSType, SSHysType, StrainAtHardening, StrainUltimate, UseCaltransSSDefaults, Temp)
    End Function
    ''' <summary>
    ''' FinalSlope goes before UseCaltransSSDefaults, the same slot it takes in GetORebar_1.
    ''' </summary>
    Private Function SetORebar_1(Name As String, Fy As Double, Fu As Double, EFy As Double, EFu As Double, SSType As Integer, SSHysType As Integer, StrainAtHardening As Double, StrainUltimate As Double, FinalSlope As Double, UseCaltransSSDefaults As Boolean, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetORebar_1
        Return ObjInner.SetORebar_1(Name, Fy, Fu, EFy, EFu, SSType, SSHysType, StrainAtHardening, StrainUltimate, FinalSlope, UseCaltransSSDefaults, Temp)
    End Function
    ''' <summary>
    ''' All ten values before Temp are required and forwarded in declaration order.
    ''' </summary>
    Private Function SetOSteel(Name As String, Fy As Double, Fu As Double, EFy As Double, EFu As Double, SSType As Integer, SSHysType As Integer, StrainAtHardening As Double, StrainAtMaxStress As Double, StrainAtRupture As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetOSteel
        Return ObjInner.SetOSteel(Name, Fy, Fu, EFy, EFu, SSType, SSHysType, StrainAtHardening, StrainAtMaxStress, StrainAtRupture, Temp)
    End Function
    ''' <summary>
    ''' SetOSteel with a required FinalSlope added ahead of Temp.
    ''' </summary>
    Private Function SetOSteel_1(Name As String, Fy As Double, Fu As Double, EFy As Double, EFu As Double, SSType As Integer, SSHysType As Integer, StrainAtHardening As Double, StrainAtMaxStress As Double, StrainAtRupture As Double, FinalSlope As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetOSteel_1
        Return ObjInner.SetOSteel_1(Name, Fy, Fu, EFy, EFu, SSType, SSHysType, StrainAtHardening, StrainAtMaxStress, StrainAtRupture, FinalSlope, Temp)
    End Function
    ''' <summary>
    ''' Fy, Fu and the two curve-type integers are required; Temp defaults to 0.
    ''' </summary>
    Private Function SetOTendon(Name As String, Fy As Double, Fu As Double, SSType As Integer, SSHysType As Integer, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetOTendon
        Return ObjInner.SetOTendon(Name, Fy, Fu, SSType, SSHysType, Temp)
    End Function
    ''' <summary>
    ''' SetOTendon with FinalSlope inserted before Temp.
    ''' </summary>
    Private Function SetOTendon_1(Name As String, Fy As Double, Fu As Double, SSType As Integer, SSHysType As Integer, FinalSlope As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetOTendon_1
        Return ObjInner.SetOTendon_1(Name, Fy, Fu, SSType, SSHysType, FinalSlope, Temp)
    End Function
    ''' <summary>
    ''' Unlike GetSSCurve, this takes no SectName or RebarArea. NumberPoints is ByVal and passed
    ''' separately from the arrays, and the wrapper does not compare it with their lengths.
    ''' </summary>
    Private Function SetSSCurve(Name As String, NumberPoints As Integer, ByRef PointID() As Integer, ByRef Strain() As Double, ByRef Stress() As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetSSCurve
        Return ObjInner.SetSSCurve(Name, NumberPoints, PointID, Strain, Stress, Temp)
    End Function
    ''' <summary>
    ''' NumberItems is ByVal and the Temp array is ByRef. As in SetSSCurve, the count and the array
    ''' length are not compared here.
    ''' </summary>
    Private Function SetTemp(Name As String, NumberItems As Integer, ByRef Temp() As Double) As Integer Implements cPropMaterial.SetTemp
        Return ObjInner.SetTemp(Name, NumberItems, Temp)
    End Function
    ''' <summary>
    ''' The wrapper does not interpret MyOption, so how Value is used is decided entirely by the
    ''' inner call.
    ''' </summary>
    Private Function SetWeightAndMass(Name As String, MyOption As Integer, Value As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetWeightAndMass
        Return ObjInner.SetWeightAndMass(Name, MyOption, Value, Temp)
    End Function
    ''' <summary>
    ''' Every selector after MatType has an enum default. AddQuick(Name, MatType) therefore forwards
    ''' all six selectors with those defaults plus an empty UserName. Name is ByRef, so the inner
    ''' call may rewrite it.
    ''' </summary>
    Private Function AddQuick(ByRef Name As String, MatType As eMatType, Optional SteelType As eMatTypeSteel = eMatTypeSteel.ASTM_A992_Fy50, Optional ConcreteType As eMatTypeConcrete = eMatTypeConcrete.FC4000_NormalWeight, Optional AluminumType As eMatTypeAluminum = eMatTypeAluminum.SubType_6061_T6, Optional ColdFormedType As eMatTypeColdFormed = eMatTypeColdFormed.ASTM_A653SQGr50, Optional RebarType As eMatTypeRebar = eMatTypeRebar.ASTM_A615Gr60, Optional TendonType As eMatTypeTendon = eMatTypeTendon.ASTM_A416Gr270, Optional UserName As String = "") As Integer Implements cPropMaterial.AddQuick
        Return ObjInner.AddQuick(Name, MatType, SteelType, ConcreteType, AluminumType, ColdFormedType, RebarType, TendonType, UserName)
    End Function
    Private Function GetCoupledModelType(Name As String, ByRef MatCoupledType As eMatCoupledType, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetCoupledModelType
        ' All four gated methods call CheckVersionMethod with the same arguments: 1.008 three
        ' times, then 0 and 0. The call reaches the inner object only when it returns False.
        If Not CheckVersionMethod(1.008, 1.008, 1.008, 0, 0) Then
            Return ObjInner.GetCoupledModelType(Name, MatCoupledType, Temp)
        End If
        ' Reached only when CheckVersionMethod returned True. The inner object is not called, so
        ' MatCoupledType keeps whatever value the caller passed in and the result is -99.
        Return -99
    End Function
    ''' <summary>
    ''' Alloy is a ByRef String output returned alongside the integer MyType and four Double values,
    ''' all read back from one inner call.
    ''' </summary>
    Private Function GetOAluminum(Name As String, ByRef MyType As Integer, ByRef Alloy As String, ByRef Fcy As Double, ByRef Fty As Double, ByRef Ftu As Double, ByRef Fsu As Double, ByRef SSHysType As Integer, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetOAluminum
        Return ObjInner.GetOAluminum(Name, MyType, Alloy, Fcy, Fty, Ftu, Fsu, SSHysType, Temp)
    End Function
    ''' <summary>
    ''' Fy, Fu and SSHysType come back through ByRef. No version check applies here, unlike the
    ''' coupled-model methods.
    ''' </summary>
    Private Function GetOColdFormed(Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef SSHysType As Integer, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetOColdFormed
        Return ObjInner.GetOColdFormed(Name, Fy, Fu, SSHysType, Temp)
    End Function
    ''' <summary>
    ''' Compared with GetOConcrete_1, the eFc output is added right after Fc; the other outputs keep
    ''' their relative order.
    ''' </summary>
    Private Function GetOConcrete_2(Name As String, ByRef Fc As Double, ByRef eFc As Double, ByRef IsLightweight As Boolean, ByRef FcsFactor As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtFc As Double, ByRef StrainUltimate As Double, ByRef FinalSlope As Double, ByRef FrictionAngle As Double, ByRef DilatationalAngle As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetOConcrete_2
        Return ObjInner.GetOConcrete_2(Name, Fc, eFc, IsLightweight, FcsFactor, SSType, SSHysType, StrainAtFc, StrainUltimate, FinalSlope, FrictionAngle, DilatationalAngle, Temp)
    End Function
    ''' <summary>
    ''' Gated with the same version test as GetCoupledModelType. When that test returns True, the
    ''' wrapper writes none of the eight ByRef outputs before returning -99.
    ''' </summary>
    Private Function GetVonMisesPlasticityParameters(Name As String, ByRef UseIsoLinHardening As Boolean, ByRef IsoLinHardeningModulus As Double, ByRef UseIsoNLHardening As Boolean, ByRef IsoNLUltimateStressRatio As Double, ByRef IsoNLHardeningRate As Double, ByRef UseKinLinHardening As Boolean, ByRef KinLinHardeningModulus As Double, ByRef YieldStress As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterial.GetVonMisesPlasticityParameters
        If Not CheckVersionMethod(1.008, 1.008, 1.008, 0, 0) Then
            Return ObjInner.GetVonMisesPlasticityParameters(Name, UseIsoLinHardening, IsoLinHardeningModulus, UseIsoNLHardening, IsoNLUltimateStressRatio, IsoNLHardeningRate, UseKinLinHardening, KinLinHardeningModulus, YieldStress, Temp)
        End If
        Return -99
    End Function
    ''' <summary>
    ''' Same gate. When CheckVersionMethod returns True, nothing reaches the inner object and -99
    ''' comes back, so only the result shows whether MatCoupledType was passed on.
    ''' </summary>
    Private Function SetCoupledModelType(Name As String, MatCoupledType As eMatCoupledType, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetCoupledModelType
        If Not CheckVersionMethod(1.008, 1.008, 1.008, 0, 0) Then
            Return ObjInner.SetCoupledModelType(Name, MatCoupledType, Temp)
        End If
        Return -99
    End Function
    ''' <summary>
    ''' Alloy is passed by value along with the other inputs, and no version check applies.
    ''' </summary>
    Private Function SetOAluminum(Name As String, MyType As Integer, Alloy As String, Fcy As Double, Fty As Double, Ftu As Double, Fsu As Double, SSHysType As Integer, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetOAluminum
        Return ObjInner.SetOAluminum(Name, MyType, Alloy, Fcy, Fty, Ftu, Fsu, SSHysType, Temp)
    End Function
    ''' <summary>
    ''' Three required values plus optional Temp, forwarded as received.
    ''' </summary>
    Private Function SetOColdFormed(Name As String, Fy As Double, Fu As Double, SSHysType As Integer, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetOColdFormed
        Return ObjInner.SetOColdFormed(Name, Fy, Fu, SSHysType, Temp)
    End Function
    ''' <summary>
    ''' eFc follows Fc, FinalSlope is required, and the two angles and Temp default to 0, matching
    ''' the order of GetOConcrete_2.
    ''' </summary>
    Private Function SetOConcrete_2(Name As String, Fc As Double, eFc As Double, IsLightweight As Boolean, FcsFactor As Double, SSType As Integer, SSHysType As Integer, StrainAtFc As Double, StrainUltimate As Double, FinalSlope As Double, Optional FrictionAngle As Double = 0, Optional DilatationalAngle As Double = 0, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetOConcrete_2
        Return ObjInner.SetOConcrete_2(Name, Fc, eFc, IsLightweight, FcsFactor, SSType, SSHysType, StrainAtFc, StrainUltimate, FinalSlope, FrictionAngle, DilatationalAngle, Temp)
    End Function
    ''' <summary>
    ''' YieldStress is optional here, defaulting to 0, although GetVonMisesPlasticityParameters
    ''' returns it. The same version gate applies: -99 is returned and nothing is forwarded when
    ''' CheckVersionMethod returns True.
    ''' </summary>
    Private Function SetVonMisesPlasticityParameters(Name As String, UseIsoLinHardening As Boolean, IsoLinHardeningModulus As Double, UseIsoNLHardening As Boolean, IsoNLUltimateStressRatio As Double, IsoNLHardeningRate As Double, UseKinLinHardening As Boolean, KinLinHardeningModulus As Double, Optional YieldStress As Double = 0, Optional Temp As Double = 0) As Integer Implements cPropMaterial.SetVonMisesPlasticityParameters
        If Not CheckVersionMethod(1.008, 1.008, 1.008, 0, 0) Then
            Return ObjInner.SetVonMisesPlasticityParameters(Name, UseIsoLinHardening, IsoLinHardeningModulus, UseIsoNLHardening, IsoNLUltimateStressRatio, IsoNLHardeningRate, UseKinLinHardening, KinLinHardeningModulus, YieldStress, Temp)
        End If
        Return -99
    End Function
#End Region

#Region "Properties"
    ''' <summary>
    ''' Holds the time-dependent wrapper once built. It stays Nothing until TimeDep is first read.
    ''' </summary>
    Dim m_TimeDep As wPropMaterialTD
    Private ReadOnly Property TimeDep As cPropMaterialTD Implements cPropMaterial.TimeDep
        Get
            ' The first read builds the wrapper, and each later read returns that same instance.
            ' The inner TimeDep is therefore fetched through SafeProp only once per wPropMaterial.
            If (m_TimeDep Is Nothing) Then
                ' SafeProp receives a lambda that reads TimeDep from the inner object. The new
                ' wrapper gets OAPIVersionNumberGUI as its version.
                m_TimeDep = New wPropMaterialTD(Me.SafeProp(Of cPropMaterialTD)(Function(t) t.TimeDep), Me.OAPIVersionNumberGUI)
            End If
            Return m_TimeDep
        End Get
    End Property
#End Region

End Class
