Option Strict Off
Option Explicit On
''' <summary>
''' Forwards cPropMaterial calls to the inner object and owns the wPropMaterialTD returned by
''' TimeDep. Each Integer result comes straight from the inner object.
''' </summary>
Friend Class wPropMaterial
	Inherits cWrapper(Of cPropMaterial)
	Implements cPropMaterial
	''' <summary>
	''' Assigned in both constructors and not reassigned in this class, so TimeDep keeps
	''' returning the same wrapper.
	''' </summary>
	Private m_TimeDep As wPropMaterialTD
	''' <summary>
	''' Name is ByRef and forwarded ByRef, so a name the inner object writes back reaches the
	''' caller.
	''' </summary>
	Private Function AddMaterial(ByRef Name As String, ByVal MatType As eMatType, ByVal Region As String, ByVal Standard As String, ByVal Grade As String, Optional ByVal UserName As String = "") As Integer Implements cPropMaterial.AddMaterial
		' The inner AddMaterial's Integer becomes this method's result by assignment to the
		' function name. Nothing here checks or changes it, so whatever status the inner object
		' reports reaches the caller as is.
		AddMaterial = ObjInner.AddMaterial(Name, MatType, Region, Standard, Grade, UserName)
	End Function
	''' <summary>
	''' Both names are ByVal, so the caller's strings are never rewritten here. What happens for an
	''' unknown old name or a taken new name is left to the inner object.
	''' </summary>
	Private Function ChangeName(ByVal Name As String, ByVal NewName As String) As Integer Implements cPropMaterial.ChangeName
		ChangeName = ObjInner.ChangeName(Name, NewName)
	End Function
	''' <summary>
	''' MatType defaults to 0 and is passed on as is.
	''' </summary>
	Private Function Count(Optional ByVal MatType As eMatType = 0) As Integer Implements cPropMaterial.Count
		' This class keeps no copy of any material data, so each call asks the inner object again
		' and returns its number unaltered.
		Count = ObjInner.Count(MatType)
	End Function
	''' <summary>
	''' The wrapper holds no per-material state, so nothing in this class needs updating after a
	''' deletion. m_TimeDep wraps the time-dependent object as a whole, not any one material.
	''' </summary>
	Private Function Delete(ByVal Name As String) As Integer Implements cPropMaterial.Delete
		Delete = ObjInner.Delete(Name)
	End Function
	''' <summary>
	''' Temp defaults to 0 here and in every other Temp-taking member. Callers get the defaults
	''' declared on cPropMaterial, since these members are Private.
	''' </summary>
	Private Function GetDamping(ByVal Name As String, ByRef ModalRatio As Double, ByRef ViscousMassCoeff As Double, ByRef ViscousStiffCoeff As Double, ByRef HystereticMassCoeff As Double, ByRef HystereticStiffCoeff As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetDamping
		' The five coefficients are passed by reference, so the inner call writes straight into
		' the caller's variables. This method does not reset them first, so read them only after
		' checking the returned Integer.
		GetDamping = ObjInner.GetDamping(Name, ModalRatio, ViscousMassCoeff, ViscousStiffCoeff, HystereticMassCoeff, HystereticStiffCoeff, Temp)
	End Function
	''' <summary>
	''' NumberLoads and both arrays are outputs. The arrays may come back replaced by the inner
	''' object.
	''' </summary>
	Private Function GetMassSource(ByRef MyOption As Integer, ByRef NumberLoads As Integer, ByRef LoadPat() As String, ByRef SF() As Double) As Integer Implements cPropMaterial.GetMassSource
		' MyOption is an output here too, unlike SetMassSource where it is ByVal. LoadPat and SF
		' are ByRef, so if the inner object assigns a new array, any second reference the caller
		' kept still points at the old one.
		GetMassSource = ObjInner.GetMassSource(MyOption, NumberLoads, LoadPat, SF)
	End Function
	Private Function GetMaterial(ByVal Name As String, ByRef MatType As eMatType, ByRef Color As Integer, ByRef Notes As String, ByRef GUID As String) As Integer Implements cPropMaterial.GetMaterial
		' MatType, Color, Notes and GUID are all written back. They are the same four values
		' SetMaterial accepts, in the same order after Name.
		GetMaterial = ObjInner.GetMaterial(Name, MatType, Color, Notes, GUID)
	End Function
	''' <summary>
	''' The anisotropic and orthotropic forms exchange ByRef arrays where the isotropic form
	''' exchanges scalars.
	''' </summary>
	Private Function GetMPAnisotropic(ByVal Name As String, ByRef E() As Double, ByRef U() As Double, ByRef A() As Double, ByRef G() As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetMPAnisotropic
		' E, U, A and G are whole arrays here. Because they are ByRef, the inner object may fill
		' the caller's arrays or replace them. Only Temp is a plain input besides Name.
		GetMPAnisotropic = ObjInner.GetMPAnisotropic(Name, E, U, A, G, Temp)
	End Function
	Private Function GetMPIsotropic(ByVal Name As String, ByRef E As Double, ByRef U As Double, ByRef A As Double, ByRef G As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetMPIsotropic
		' The same four names as the anisotropic form, but they are single Doubles. Mixing up this
		' call with the array forms would not pass the type check on the parameter list.
		GetMPIsotropic = ObjInner.GetMPIsotropic(Name, E, U, A, G, Temp)
	End Function
	Private Function GetMPOrthotropic(ByVal Name As String, ByRef E() As Double, ByRef U() As Double, ByRef A() As Double, ByRef G() As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetMPOrthotropic
		' This has the same signature as GetMPAnisotropic. Only the inner member name tells the
		' two apart, so pointing this call at the wrong one would still compile and silently read
		' the other kind of data.
		GetMPOrthotropic = ObjInner.GetMPOrthotropic(Name, E, U, A, G, Temp)
	End Function
	Private Function GetMPUniaxial(ByVal Name As String, ByRef E As Double, ByRef A As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetMPUniaxial
		' Uniaxial data has only E and A, with no U or G. Temp is still the last argument, so the
		' positional order matches the other property getters.
		GetMPUniaxial = ObjInner.GetMPUniaxial(Name, E, A, Temp)
	End Function
	Private Function GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String, Optional ByVal MatType As eMatType = 0) As Integer Implements cPropMaterial.GetNameList
		' NumberNames and MyName come back together. MatType is the optional filter, with the same
		' 0 default that Count uses.
		GetNameList = ObjInner.GetNameList(NumberNames, MyName, MatType)
	End Function
	Private Function GetOConcrete(ByVal Name As String, ByRef Fc As Double, ByRef IsLightweight As Boolean, ByRef FcsFactor As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtFc As Double, ByRef StrainUltimate As Double, ByRef FrictionAngle As Double, ByRef DilatationalAngle As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetOConcrete
		' All ten values between Name and Temp are positional. Several outputs share the Double
		' type, so swapping two of them would still compile and would silently exchange values in
		' the caller.
		GetOConcrete = ObjInner.GetOConcrete(Name, Fc, IsLightweight, FcsFactor, SSType, SSHysType, StrainAtFc, StrainUltimate, FrictionAngle, DilatationalAngle, Temp)
	End Function
	''' <summary>
	''' FinalSlope sits between StrainUltimate and FrictionAngle. The call is positional, so
	''' this order must match the inner method exactly.
	''' </summary>
	Private Function GetOConcrete_1(ByVal Name As String, ByRef Fc As Double, ByRef IsLightweight As Boolean, ByRef FcsFactor As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtFc As Double, ByRef StrainUltimate As Double, ByRef FinalSlope As Double, ByRef FrictionAngle As Double, ByRef DilatationalAngle As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetOConcrete_1
		' This must call GetOConcrete_1 and not GetOConcrete, whose list lacks FinalSlope. The
		' underscore carries DilatationalAngle and Temp onto the next line of the same call.
		GetOConcrete_1 = ObjInner.GetOConcrete_1(Name, Fc, IsLightweight, FcsFactor, SSType, SSHysType, StrainAtFc, StrainUltimate, FinalSlope, FrictionAngle, _
		DilatationalAngle, Temp)
	End Function
	Private Function GetONoDesign(ByVal Name As String, ByRef FrictionAngle As Double, ByRef DilatationalAngle As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetONoDesign
		' Only the two angles come back for this material kind, followed by the usual trailing
		' Temp.
		GetONoDesign = ObjInner.GetONoDesign(Name, FrictionAngle, DilatationalAngle, Temp)
	End Function
	Private Function GetORebar(ByVal Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef EFy As Double, ByRef EFu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtHardening As Double, ByRef StrainUltimate As Double, ByRef UseCaltransSSDefaults As Boolean, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetORebar
		' EFy and EFu directly follow Fy and Fu, and all four are Doubles. Keep the order
		' identical to the inner method, because a misplaced Double would not be caught at compile
		' time.
		GetORebar = ObjInner.GetORebar(Name, Fy, Fu, EFy, EFu, SSType, SSHysType, StrainAtHardening, StrainUltimate, UseCaltransSSDefaults, Temp)
	End Function
	''' <summary>
	''' In the rebar variant, FinalSlope comes before UseCaltransSSDefaults, not at the end.
	''' </summary>
	Private Function GetORebar_1(ByVal Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef EFy As Double, ByRef EFu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtHardening As Double, ByRef StrainUltimate As Double, ByRef FinalSlope As Double, ByRef UseCaltransSSDefaults As Boolean, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetORebar_1
		' There are twelve arguments, one more than GetORebar. UseCaltransSSDefaults stays the
		' last ByRef before Temp, with FinalSlope just ahead of it.
		GetORebar_1 = ObjInner.GetORebar_1(Name, Fy, Fu, EFy, EFu, SSType, SSHysType, StrainAtHardening, StrainUltimate, FinalSlope, UseCaltransSSDefaults, _
		Temp)
	End Function
	Private Function GetOSteel(ByVal Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef EFy As Double, ByRef EFu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtHardening As Double, ByRef StrainAtMaxStress As Double, ByRef StrainAtRupture As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetOSteel
		' Steel carries three strain outputs, StrainAtHardening, StrainAtMaxStress and
		' StrainAtRupture, where rebar carries two. The rest of the leading list matches
		' GetORebar.
		GetOSteel = ObjInner.GetOSteel(Name, Fy, Fu, EFy, EFu, SSType, SSHysType, StrainAtHardening, StrainAtMaxStress, StrainAtRupture, Temp)
	End Function
	''' <summary>
	''' FinalSlope follows StrainAtRupture, just before Temp.
	''' </summary>
	Private Function GetOSteel_1(ByVal Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef EFy As Double, ByRef EFu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtHardening As Double, ByRef StrainAtMaxStress As Double, ByRef StrainAtRupture As Double, ByRef FinalSlope As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetOSteel_1
		' This targets GetOSteel_1. Its argument list equals GetOSteel's plus FinalSlope, so
		' calling the older inner member with this list would not match its parameter count.
		GetOSteel_1 = ObjInner.GetOSteel_1(Name, Fy, Fu, EFy, EFu, SSType, SSHysType, StrainAtHardening, StrainAtMaxStress, StrainAtRupture, FinalSlope, Temp)
	End Function
	Private Function GetOTendon(ByVal Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetOTendon
		' Tendon data has only the two strengths and the two curve-type Integers, with none of the
		' EFy, EFu or strain values used by steel and rebar.
		GetOTendon = ObjInner.GetOTendon(Name, Fy, Fu, SSType, SSHysType, Temp)
	End Function
	''' <summary>
	''' FinalSlope follows SSHysType, just before Temp.
	''' </summary>
	Private Function GetOTendon_1(ByVal Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef FinalSlope As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetOTendon_1
		' This is the tendon form with FinalSlope. It has six arguments in all, and the order is
		' Fy, Fu, SSType, SSHysType, FinalSlope, Temp.
		GetOTendon_1 = ObjInner.GetOTendon_1(Name, Fy, Fu, SSType, SSHysType, FinalSlope, Temp)
	End Function
	''' <summary>
	''' SectName and RebarArea are optional and forwarded. SetSSCurve has no matching
	''' parameters.
	''' </summary>
	Private Function GetSSCurve(ByVal Name As String, ByRef NumberPoints As Integer, ByRef PointID() As Integer, ByRef Strain() As Double, ByRef Stress() As Double, Optional ByVal SectName As String = "", Optional ByVal RebarArea As Double = 0, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetSSCurve
		' NumberPoints and the three arrays are written back by reference. SectName, RebarArea and
		' Temp are plain inputs, so Temp stays the last argument even with the two extra optionals
		' ahead of it.
		GetSSCurve = ObjInner.GetSSCurve(Name, NumberPoints, PointID, Strain, Stress, SectName, RebarArea, Temp)
	End Function
	Private Function GetTemp(ByVal Name As String, ByRef NumberItems As Integer, ByRef Temp() As Double) As Integer Implements cPropMaterial.GetTemp
		' Here Temp is a ByRef array of temperatures, paired with NumberItems. It is not the
		' optional Double Temp that the other members pass through.
		GetTemp = ObjInner.GetTemp(Name, NumberItems, Temp)
	End Function
	''' <summary>
	''' SymType is returned alongside MatType.
	''' </summary>
	Private Function GetTypeOAPI(ByVal Name As String, ByRef MatType As eMatType, ByRef SymType As Integer) As Integer Implements cPropMaterial.GetTypeOAPI
		GetTypeOAPI = ObjInner.GetTypeOAPI(Name, MatType, SymType)
	End Function
	Private Function GetWeightAndMass(ByVal Name As String, ByRef W As Double, ByRef M As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetWeightAndMass
		' W and M are both outputs, read for the single temperature given by Temp.
		GetWeightAndMass = ObjInner.GetWeightAndMass(Name, W, M, Temp)
	End Function
	Private Function SetDamping(ByVal Name As String, ByVal ModalRatio As Double, ByVal ViscousMassCoeff As Double, ByVal ViscousStiffCoeff As Double, ByVal HystereticMassCoeff As Double, ByVal HystereticStiffCoeff As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetDamping
		' This mirrors GetDamping with the same six values in the same order, but all of them are
		' ByVal inputs.
		SetDamping = ObjInner.SetDamping(Name, ModalRatio, ViscousMassCoeff, ViscousStiffCoeff, HystereticMassCoeff, HystereticStiffCoeff, Temp)
	End Function
	''' <summary>
	''' NumberLoads is ByVal input here, but a ByRef output in GetMassSource.
	''' </summary>
	Private Function SetMassSource(ByVal MyOption As Integer, ByVal NumberLoads As Integer, ByRef LoadPat() As String, ByRef SF() As Double) As Integer Implements cPropMaterial.SetMassSource
		' LoadPat and SF stay ByRef even on this setter, so the inner call receives the caller's
		' array references rather than copies of the references.
		SetMassSource = ObjInner.SetMassSource(MyOption, NumberLoads, LoadPat, SF)
	End Function
	''' <summary>
	''' Color defaults to -1, and Notes and GUID are optional. All three are forwarded
	''' unchanged.
	''' </summary>
	Private Function SetMaterial(ByVal Name As String, ByVal MatType As eMatType, Optional ByVal Color As Integer = -1, Optional ByVal Notes As String = "", Optional ByVal GUID As String = "") As Integer Implements cPropMaterial.SetMaterial
		SetMaterial = ObjInner.SetMaterial(Name, MatType, Color, Notes, GUID)
	End Function
	Private Function SetMPAnisotropic(ByVal Name As String, ByRef E() As Double, ByRef U() As Double, ByRef A() As Double, ByRef G() As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetMPAnisotropic
		' This has the same layout as GetMPAnisotropic. The arrays are ByRef inputs here, and they
		' are passed positionally in the order E, U, A, G.
		SetMPAnisotropic = ObjInner.SetMPAnisotropic(Name, E, U, A, G, Temp)
	End Function
	''' <summary>
	''' Unlike GetMPIsotropic there is no G parameter, so only E, U and A reach the inner
	''' object.
	''' </summary>
	Private Function SetMPIsotropic(ByVal Name As String, ByVal E As Double, ByVal U As Double, ByVal A As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetMPIsotropic
		SetMPIsotropic = ObjInner.SetMPIsotropic(Name, E, U, A, Temp)
	End Function
	Private Function SetMPOrthotropic(ByVal Name As String, ByRef E() As Double, ByRef U() As Double, ByRef A() As Double, ByRef G() As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetMPOrthotropic
		' The signature is identical to SetMPAnisotropic, so only the inner member name decides
		' which kind of data is written.
		SetMPOrthotropic = ObjInner.SetMPOrthotropic(Name, E, U, A, G, Temp)
	End Function
	Private Function SetMPUniaxial(ByVal Name As String, ByVal E As Double, ByVal A As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetMPUniaxial
		' Only E and A are set, matching what GetMPUniaxial returns.
		SetMPUniaxial = ObjInner.SetMPUniaxial(Name, E, A, Temp)
	End Function
	''' <summary>
	''' FrictionAngle and DilatationalAngle are optional here, but they are required outputs in
	''' GetOConcrete.
	''' </summary>
	Private Function SetOConcrete(ByVal Name As String, ByVal Fc As Double, ByVal IsLightweight As Boolean, ByVal FcsFactor As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, ByVal StrainAtFc As Double, ByVal StrainUltimate As Double, Optional ByVal FrictionAngle As Double = 0, Optional ByVal DilatationalAngle As Double = 0, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetOConcrete
		' When a caller omits the two angles or Temp, the values declared on cPropMaterial fill
		' them in before this method runs. The inner call therefore always receives all eleven
		' arguments.
		SetOConcrete = ObjInner.SetOConcrete(Name, Fc, IsLightweight, FcsFactor, SSType, SSHysType, StrainAtFc, StrainUltimate, FrictionAngle, _
		DilatationalAngle, Temp)
	End Function
	''' <summary>
	''' FinalSlope is required and sits before the optional arguments, in the same position as
	''' in GetOConcrete_1.
	''' </summary>
	Private Function SetOConcrete_1(ByVal Name As String, ByVal Fc As Double, ByVal IsLightweight As Boolean, ByVal FcsFactor As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, ByVal StrainAtFc As Double, ByVal StrainUltimate As Double, ByVal FinalSlope As Double, Optional ByVal FrictionAngle As Double = 0, Optional ByVal DilatationalAngle As Double = 0, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetOConcrete_1
		' This targets SetOConcrete_1. With FinalSlope included it has twelve arguments, and the
		' underscore continues the same call.
		SetOConcrete_1 = ObjInner.SetOConcrete_1(Name, Fc, IsLightweight, FcsFactor, SSType, SSHysType, StrainAtFc, StrainUltimate, FinalSlope, FrictionAngle, _
		DilatationalAngle, Temp)
	End Function
	Private Function SetONoDesign(ByVal Name As String, Optional ByVal FrictionAngle As Double = 0, Optional ByVal DilatationalAngle As Double = 0, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetONoDesign
		' Name is the only required argument. The angles and Temp are forwarded in the same order
		' GetONoDesign uses.
		SetONoDesign = ObjInner.SetONoDesign(Name, FrictionAngle, DilatationalAngle, Temp)
	End Function
	Private Function SetORebar(ByVal Name As String, ByVal Fy As Double, ByVal Fu As Double, ByVal EFy As Double, ByVal EFu As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, ByVal StrainAtHardening As Double, ByVal StrainUltimate As Double, ByVal UseCaltransSSDefaults As Boolean, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetORebar
		' This is the rebar setter, with the same order as GetORebar. UseCaltransSSDefaults is a
		' required Boolean just before Temp.
		SetORebar = ObjInner.SetORebar(Name, Fy, Fu, EFy, EFu, SSType, SSHysType, StrainAtHardening, StrainUltimate, UseCaltransSSDefaults, Temp)
	End Function
	''' <summary>
	''' FinalSlope precedes UseCaltransSSDefaults, matching GetORebar_1.
	''' </summary>
	Private Function SetORebar_1(ByVal Name As String, ByVal Fy As Double, ByVal Fu As Double, ByVal EFy As Double, ByVal EFu As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, ByVal StrainAtHardening As Double, ByVal StrainUltimate As Double, ByVal FinalSlope As Double, ByVal UseCaltransSSDefaults As Boolean, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetORebar_1
		' FinalSlope and UseCaltransSSDefaults must stay in this order. Reversing them would pass
		' a Double where a Boolean is expected, which Option Strict Off would convert instead of
		' rejecting.
		SetORebar_1 = ObjInner.SetORebar_1(Name, Fy, Fu, EFy, EFu, SSType, SSHysType, StrainAtHardening, StrainUltimate, FinalSlope, UseCaltransSSDefaults, _
		Temp)
	End Function
	Private Function SetOSteel(ByVal Name As String, ByVal Fy As Double, ByVal Fu As Double, ByVal EFy As Double, ByVal EFu As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, ByVal StrainAtHardening As Double, ByVal StrainAtMaxStress As Double, ByVal StrainAtRupture As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetOSteel
		' The three steel strains keep the order hardening, max stress, rupture, the same as
		' GetOSteel.
		SetOSteel = ObjInner.SetOSteel(Name, Fy, Fu, EFy, EFu, SSType, SSHysType, StrainAtHardening, StrainAtMaxStress, StrainAtRupture, Temp)
	End Function
	Private Function SetOSteel_1(ByVal Name As String, ByVal Fy As Double, ByVal Fu As Double, ByVal EFy As Double, ByVal EFu As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, ByVal StrainAtHardening As Double, ByVal StrainAtMaxStress As Double, ByVal StrainAtRupture As Double, ByVal FinalSlope As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetOSteel_1
		' FinalSlope is appended after StrainAtRupture, matching GetOSteel_1.
		SetOSteel_1 = ObjInner.SetOSteel_1(Name, Fy, Fu, EFy, EFu, SSType, SSHysType, StrainAtHardening, StrainAtMaxStress, StrainAtRupture, FinalSlope, Temp)
	End Function
	Private Function SetOTendon(ByVal Name As String, ByVal Fy As Double, ByVal Fu As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetOTendon
		' These are the four tendon values plus Temp, in the same order as GetOTendon.
		SetOTendon = ObjInner.SetOTendon(Name, Fy, Fu, SSType, SSHysType, Temp)
	End Function
	Private Function SetOTendon_1(ByVal Name As String, ByVal Fy As Double, ByVal Fu As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, ByVal FinalSlope As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetOTendon_1
		' This targets the _1 tendon form. FinalSlope sits between SSHysType and Temp.
		SetOTendon_1 = ObjInner.SetOTendon_1(Name, Fy, Fu, SSType, SSHysType, FinalSlope, Temp)
	End Function
	''' <summary>
	''' NumberPoints is ByVal, while PointID, Strain and Stress stay ByRef as the interface
	''' requires.
	''' </summary>
	Private Function SetSSCurve(ByVal Name As String, ByVal NumberPoints As Integer, ByRef PointID() As Integer, ByRef Strain() As Double, ByRef Stress() As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetSSCurve
		' SetSSCurve takes no SectName or RebarArea, so Temp directly follows the arrays in this
		' call.
		SetSSCurve = ObjInner.SetSSCurve(Name, NumberPoints, PointID, Strain, Stress, Temp)
	End Function
	Private Function SetTemp(ByVal Name As String, ByVal NumberItems As Integer, ByRef Temp() As Double) As Integer Implements cPropMaterial.SetTemp
		' Temp is the array of temperatures here, with NumberItems passed alongside it as a ByVal
		' count.
		SetTemp = ObjInner.SetTemp(Name, NumberItems, Temp)
	End Function
	''' <summary>
	''' Takes one MyOption and one Value, whereas GetWeightAndMass returns W and M together.
	''' </summary>
	Private Function SetWeightAndMass(ByVal Name As String, ByVal MyOption As Integer, ByVal Value As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetWeightAndMass
		' One value is set per call. MyOption selects how the inner object reads Value, so setting
		' both weight and mass needs the caller to make separate calls.
		SetWeightAndMass = ObjInner.SetWeightAndMass(Name, MyOption, Value, Temp)
	End Function
	''' <summary>
	''' Returns the stored field instead of reading ObjInner.TimeDep, so every access shares one
	''' wrapper.
	''' </summary>
	Private ReadOnly Property TimeDep() As cPropMaterialTD Implements cPropMaterial.TimeDep
		Get
			' m_TimeDep is set in both constructors, so this getter relies on construction having
			' completed through either of them.
			TimeDep = m_TimeDep
		End Get
	End Property
	''' <summary>
	''' All six subtype arguments are passed whatever MatType is. Each one falls back to its own
	''' default when omitted.
	''' </summary>
	Private Function AddQuick(ByRef Name As String, ByVal MatType As eMatType, Optional ByVal SteelType As eMatTypeSteel = eMatTypeSteel.ASTM_A992_Fy50, Optional ByVal ConcreteType As eMatTypeConcrete = eMatTypeConcrete.FC4000_NormalWeight, Optional ByVal AluminumType As eMatTypeAluminum = eMatTypeAluminum.SubType_6061_T6, Optional ByVal ColdFormedType As eMatTypeColdFormed = eMatTypeColdFormed.ASTM_A653SQGr50, Optional ByVal RebarType As eMatTypeRebar = eMatTypeRebar.ASTM_A615Gr60, Optional ByVal TendonType As eMatTypeTendon = eMatTypeTendon.ASTM_A416Gr270, Optional ByVal UserName As String = "") As Integer Implements cPropMaterial.AddQuick
		' All six subtype values are forwarded positionally, in the order steel, concrete,
		' aluminum, cold-formed, rebar, tendon. UserName comes last, and Name is ByRef so a name
		' the inner object writes back reaches the caller.
		AddQuick = ObjInner.AddQuick(Name, MatType, SteelType, ConcreteType, AluminumType, ColdFormedType, RebarType, TendonType, UserName)
	End Function
	''' <summary>
	''' MyType and Alloy are returned together with the four strengths Fcy, Fty, Ftu and Fsu.
	''' </summary>
	Private Function GetOAluminum(ByVal Name As String, ByRef MyType As Integer, ByRef Alloy As String, ByRef Fcy As Double, ByRef Fty As Double, ByRef Ftu As Double, ByRef Fsu As Double, ByRef SSHysType As Integer, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetOAluminum
		' Alloy is a ByRef String output between MyType and the strengths. The four Double
		' strengths must keep their order, because a swap among them would still compile.
		GetOAluminum = ObjInner.GetOAluminum(Name, MyType, Alloy, Fcy, Fty, Ftu, Fsu, SSHysType, Temp)
	End Function
	Private Function GetOColdFormed(ByVal Name As String, ByRef Fy As Double, ByRef Fu As Double, ByRef SSHysType As Integer, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetOColdFormed
		' Cold-formed data has just Fy, Fu and SSHysType, the same shape as the aluminum call
		' minus its type, alloy and extra strengths.
		GetOColdFormed = ObjInner.GetOColdFormed(Name, Fy, Fu, SSHysType, Temp)
	End Function
	''' <summary>
	''' eFc follows Fc, which shifts every later argument one place compared with
	''' GetOConcrete_1.
	''' </summary>
	Private Function GetOConcrete_2(ByVal Name As String, ByRef Fc As Double, ByRef eFc As Double, ByRef IsLightweight As Boolean, ByRef FcsFactor As Double, ByRef SSType As Integer, ByRef SSHysType As Integer, ByRef StrainAtFc As Double, ByRef StrainUltimate As Double, ByRef FinalSlope As Double, ByRef FrictionAngle As Double, ByRef DilatationalAngle As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.GetOConcrete_2
		' This must call GetOConcrete_2. Its thirteen arguments have eFc in second place, so
		' forwarding to the _1 member would misalign every later value.
		GetOConcrete_2 = ObjInner.GetOConcrete_2(Name, Fc, eFc, IsLightweight, FcsFactor, SSType, SSHysType, StrainAtFc, StrainUltimate, FinalSlope, FrictionAngle, _
		DilatationalAngle, Temp)
	End Function
	Private Function SetOAluminum(ByVal Name As String, ByVal MyType As Integer, ByVal Alloy As String, ByVal Fcy As Double, ByVal Fty As Double, ByVal Ftu As Double, ByVal Fsu As Double, ByVal SSHysType As Integer, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetOAluminum
		' This has the same order as GetOAluminum, with every value ByVal.
		SetOAluminum = ObjInner.SetOAluminum(Name, MyType, Alloy, Fcy, Fty, Ftu, Fsu, SSHysType, Temp)
	End Function
	Private Function SetOColdFormed(ByVal Name As String, ByVal Fy As Double, ByVal Fu As Double, ByVal SSHysType As Integer, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetOColdFormed
		' This is the cold-formed setter, mirroring GetOColdFormed in order.
		SetOColdFormed = ObjInner.SetOColdFormed(Name, Fy, Fu, SSHysType, Temp)
	End Function
	''' <summary>
	''' Same layout as GetOConcrete_2: eFc after Fc, and FinalSlope required before the optional
	''' angles.
	''' </summary>
	Private Function SetOConcrete_2(ByVal Name As String, ByVal Fc As Double, ByVal eFc As Double, ByVal IsLightweight As Boolean, ByVal FcsFactor As Double, ByVal SSType As Integer, ByVal SSHysType As Integer, ByVal StrainAtFc As Double, ByVal StrainUltimate As Double, ByVal FinalSlope As Double, Optional ByVal FrictionAngle As Double = 0, Optional ByVal DilatationalAngle As Double = 0, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterial.SetOConcrete_2
		' eFc stays directly after Fc. The optional angles and Temp come last, so omitted values
		' take the defaults declared on cPropMaterial.
		SetOConcrete_2 = ObjInner.SetOConcrete_2(Name, Fc, eFc, IsLightweight, FcsFactor, SSType, SSHysType, StrainAtFc, StrainUltimate, FinalSlope, FrictionAngle, _
		DilatationalAngle, Temp)
	End Function
	''' <summary>
	''' This wraps an existing inner object. Its TimeDep is wrapped once here and handed out by the
	''' TimeDep property for as long as this wrapper lives.
	''' </summary>
	Sub New(ByVal innerObject As Object)
		' This must run first, because it sets up ObjInner, which the next line reads to reach
		' the inner TimeDep object.
		MyBase.New(innerObject)
		m_TimeDep = New wPropMaterialTD(ObjInner.TimeDep)
	End Sub
	''' <summary>
	''' This constructor takes a channel name instead of an object. MyBase.New has to stay the first
	''' statement, because Visual Basic requires the base constructor call to come first.
	''' </summary>
	Sub New(ByVal channelName As String)
		MyBase.New(channelName)
		' Built from the same channel name, so this path never reads ObjInner.TimeDep.
		m_TimeDep = New wPropMaterialTD(channelName)
	End Sub

    ' Pass-through of the members the newer edition adds (as the bridge API's wrapper).
    Private Function cPropMaterial_GetCoupledModelType(cPropMaterial_Name As String, ByRef cPropMaterial_MatCoupledType As eMatCoupledType, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetCoupledModelType
        ' Parameters without ByVal or ByRef are ByVal in Visual Basic, so Name and Temp are inputs
        ' and only MatCoupledType is written back. Return has the same effect as assigning to the
        ' function name.
        Return ObjInner.GetCoupledModelType(cPropMaterial_Name, cPropMaterial_MatCoupledType, cPropMaterial_Temp)
    End Function
    Private Function cPropMaterial_GetVonMisesPlasticityParameters(cPropMaterial_Name As String, ByRef cPropMaterial_UseIsoLinHardening As Boolean, ByRef cPropMaterial_IsoLinHardeningModulus As Double, ByRef cPropMaterial_UseIsoNLHardening As Boolean, ByRef cPropMaterial_IsoNLUltimateStressRatio As Double, ByRef cPropMaterial_IsoNLHardeningRate As Double, ByRef cPropMaterial_UseKinLinHardening As Boolean, ByRef cPropMaterial_KinLinHardeningModulus As Double, ByRef cPropMaterial_YieldStress As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetVonMisesPlasticityParameters
        ' All eight values between Name and Temp are ByRef outputs, with Booleans interleaved
        ' between the Doubles. The order must match the inner method, since each Boolean flag
        ' precedes the values it governs in this list.
        Return ObjInner.GetVonMisesPlasticityParameters(cPropMaterial_Name, cPropMaterial_UseIsoLinHardening, cPropMaterial_IsoLinHardeningModulus, cPropMaterial_UseIsoNLHardening, cPropMaterial_IsoNLUltimateStressRatio, cPropMaterial_IsoNLHardeningRate, cPropMaterial_UseKinLinHardening, cPropMaterial_KinLinHardeningModulus, cPropMaterial_YieldStress, cPropMaterial_Temp)
    End Function
    Private Function cPropMaterial_SetCoupledModelType(cPropMaterial_Name As String, cPropMaterial_MatCoupledType As eMatCoupledType, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetCoupledModelType
        ' This is the setter for the coupled type. Here MatCoupledType carries no ByRef, so it is
        ' an input, unlike in GetCoupledModelType.
        Return ObjInner.SetCoupledModelType(cPropMaterial_Name, cPropMaterial_MatCoupledType, cPropMaterial_Temp)
    End Function
    Private Function cPropMaterial_SetVonMisesPlasticityParameters(cPropMaterial_Name As String, cPropMaterial_UseIsoLinHardening As Boolean, cPropMaterial_IsoLinHardeningModulus As Double, cPropMaterial_UseIsoNLHardening As Boolean, cPropMaterial_IsoNLUltimateStressRatio As Double, cPropMaterial_IsoNLHardeningRate As Double, cPropMaterial_UseKinLinHardening As Boolean, cPropMaterial_KinLinHardeningModulus As Double, Optional cPropMaterial_YieldStress As Double = 0, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetVonMisesPlasticityParameters
        ' YieldStress is optional with a default of 0 here, while it is a required output in the
        ' getter. Both YieldStress and Temp still reach the inner call in last position.
        Return ObjInner.SetVonMisesPlasticityParameters(cPropMaterial_Name, cPropMaterial_UseIsoLinHardening, cPropMaterial_IsoLinHardeningModulus, cPropMaterial_UseIsoNLHardening, cPropMaterial_IsoNLUltimateStressRatio, cPropMaterial_IsoNLHardeningRate, cPropMaterial_UseKinLinHardening, cPropMaterial_KinLinHardeningModulus, cPropMaterial_YieldStress, cPropMaterial_Temp)
    End Function
End Class
''' <summary>
''' Forwards cPropMaterialTD calls to the inner object. In the shown code it is created by
''' wPropMaterial's constructors.
''' </summary>
Friend Class wPropMaterialTD
	Inherits cWrapper(Of cPropMaterialTD)
	Implements cPropMaterialTD
	''' <summary>
	''' Every value except Name and Temp is an output. UseSeries is an Integer, not a Boolean.
	''' </summary>
	Private Function GetConcreteCEBFIP90(ByVal Name As String, ByRef ConsiderConcreteAge As Boolean, ByRef ConsiderConcreteCreep As Boolean, ByRef ConsiderConcreteShrinkage As Boolean, ByRef CEBFIPsCoefficient As Double, ByRef RelativeHumidity As Double, ByRef NotionalSize As Double, ByRef ShrinkageCoefficient As Double, ByRef ShrinkageStartAge As Double, ByRef UseSeries As Integer, ByRef NumberSeriesTerms As Integer, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterialTD.GetConcreteCEBFIP90
		' There are twelve arguments, continued by the underscore. The three Booleans lead, then
		' five Doubles, then the two Integers, then Temp.
		GetConcreteCEBFIP90 = ObjInner.GetConcreteCEBFIP90(Name, ConsiderConcreteAge, ConsiderConcreteCreep, ConsiderConcreteShrinkage, CEBFIPsCoefficient, RelativeHumidity, _
		NotionalSize, ShrinkageCoefficient, ShrinkageStartAge, UseSeries, NumberSeriesTerms, Temp)
	End Function
	Private Function GetTendonCEBFIP90(ByVal Name As String, ByRef ConsiderSteelRelaxation As Boolean, ByRef CEBFIPClass As Integer, ByRef UseSeries As Integer, ByRef NumberSeriesTerms As Integer, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterialTD.GetTendonCEBFIP90
		' ConsiderSteelRelaxation, CEBFIPClass, UseSeries and NumberSeriesTerms are all outputs,
		' and Temp is the only optional input.
		GetTendonCEBFIP90 = ObjInner.GetTendonCEBFIP90(Name, ConsiderSteelRelaxation, CEBFIPClass, UseSeries, NumberSeriesTerms, Temp)
	End Function
	''' <summary>
	''' Argument order matches GetConcreteCEBFIP90. The call is positional, so keep both lists
	''' aligned with the inner method.
	''' </summary>
	Private Function SetConcreteCEBFIP90(ByVal Name As String, ByVal ConsiderConcreteAge As Boolean, ByVal ConsiderConcreteCreep As Boolean, ByVal ConsiderConcreteShrinkage As Boolean, ByVal CEBFIPsCoefficient As Double, ByVal RelativeHumidity As Double, ByVal NotionalSize As Double, ByVal ShrinkageCoefficient As Double, ByVal ShrinkageStartAge As Double, ByVal UseSeries As Integer, ByVal NumberSeriesTerms As Integer, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterialTD.SetConcreteCEBFIP90
		SetConcreteCEBFIP90 = ObjInner.SetConcreteCEBFIP90(Name, ConsiderConcreteAge, ConsiderConcreteCreep, ConsiderConcreteShrinkage, CEBFIPsCoefficient, RelativeHumidity, _
		NotionalSize, ShrinkageCoefficient, ShrinkageStartAge, UseSeries, NumberSeriesTerms, Temp)
	End Function
	''' <summary>
	''' CEBFIPClass, UseSeries and NumberSeriesTerms go through unchanged.
	''' </summary>
	Private Function SetTendonCEBFIP90(ByVal Name As String, ByVal ConsiderSteelRelaxation As Boolean, ByVal CEBFIPClass As Integer, ByVal UseSeries As Integer, ByVal NumberSeriesTerms As Integer, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterialTD.SetTendonCEBFIP90
		SetTendonCEBFIP90 = ObjInner.SetTendonCEBFIP90(Name, ConsiderSteelRelaxation, CEBFIPClass, UseSeries, NumberSeriesTerms, Temp)
	End Function
	Private Function GetConcreteScaleFactors(ByVal Name As String, ByRef ScaleFactorAge As Double, ByRef ScaleFactorCreep As Double, ByRef ScaleFactorShrinkage As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterialTD.GetConcreteScaleFactors
		' The age, creep and shrinkage factors are written back by reference for the given Temp.
		GetConcreteScaleFactors = ObjInner.GetConcreteScaleFactors(Name, ScaleFactorAge, ScaleFactorCreep, ScaleFactorShrinkage, Temp)
	End Function
	''' <summary>
	''' The three scale factors keep the order age, creep, shrinkage, the same as the getter.
	''' </summary>
	Private Function SetConcreteScaleFactors(ByVal Name As String, ByVal ScaleFactorAge As Double, ByVal ScaleFactorCreep As Double, ByVal ScaleFactorShrinkage As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterialTD.SetConcreteScaleFactors
		SetConcreteScaleFactors = ObjInner.SetConcreteScaleFactors(Name, ScaleFactorAge, ScaleFactorCreep, ScaleFactorShrinkage, Temp)
	End Function
	Private Function GetTendonScaleFactors(ByVal Name As String, ByRef ScaleFactorRelaxation As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterialTD.GetTendonScaleFactors
		' A single relaxation factor is written back for the given Temp.
		GetTendonScaleFactors = ObjInner.GetTendonScaleFactors(Name, ScaleFactorRelaxation, Temp)
	End Function
	''' <summary>
	''' Tendons have a single relaxation factor, in contrast to the three factors for concrete.
	''' </summary>
	Private Function SetTendonScaleFactors(ByVal Name As String, ByVal ScaleFactorRelaxation As Double, Optional ByVal Temp As Double = 0) As Integer Implements cPropMaterialTD.SetTendonScaleFactors
		SetTendonScaleFactors = ObjInner.SetTendonScaleFactors(Name, ScaleFactorRelaxation, Temp)
	End Function
	''' <summary>
	''' Unlike wPropMaterial, this class holds no nested wrapper, so the base constructor is all it
	''' needs.
	''' </summary>
	Sub New(ByVal innerObject As Object)
		MyBase.New(innerObject)
	End Sub
	''' <summary>
	''' This is the channel-name path, used by wPropMaterial's own channel-name constructor with the
	''' same name.
	''' </summary>
	Sub New(ByVal channelName As String)
		MyBase.New(channelName)
	End Sub
End Class
