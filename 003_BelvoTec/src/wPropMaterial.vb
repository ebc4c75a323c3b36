''' <summary>
''' Wraps the program's material-property object as cPropMaterial. Every member is Private and
''' implements the interface, so callers reach them only through a cPropMaterial reference, never
''' through wPropMaterial itself. Each method forwards its arguments to ObjInner by position and
''' returns the program's integer code unchanged. Argument order in each inner call must therefore
''' match the program's signature exactly.
''' </summary>
Friend Class wPropMaterial
    Inherits cWrapper(Of cPropMaterial)
    Implements cPropMaterial

    ''' <summary>
    ''' objInner and version go to cWrapper unchanged. The version-gated methods further down rely
    ''' on whatever the base class keeps from them.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

#Region "Methods"
    ''' <summary>
    ''' Name is ByRef, so any value the program writes back to it reaches the caller after the call.
    ''' UserName defaults to an empty string and is forwarded as is.
    ''' </summary>
    Private Function AddMaterial(ByRef cPropMaterial_Name As String, cPropMaterial_MatType As eMatType, cPropMaterial_Region As String, cPropMaterial_Standard As String, cPropMaterial_Grade As String, Optional cPropMaterial_UserName As String = "") As Integer Implements cPropMaterial.AddMaterial
        Return ObjInner.AddMaterial(cPropMaterial_Name, cPropMaterial_MatType, cPropMaterial_Region, cPropMaterial_Standard, cPropMaterial_Grade, cPropMaterial_UserName)
    End Function
    ''' <summary>
    ''' The wrapper checks neither name. Whatever happens with a missing or clashing name comes back
    ''' only as the program's return code.
    ''' </summary>
    Private Function ChangeName(cPropMaterial_Name As String, cPropMaterial_NewName As String) As Integer Implements cPropMaterial.ChangeName
        Return ObjInner.ChangeName(cPropMaterial_Name, cPropMaterial_NewName)
    End Function
    ''' <summary>
    ''' MatType defaults to the enum value 0 and is forwarded unchanged; the program decides which
    ''' materials that value covers. GetNameList uses the same default, so the two agree when both
    ''' are called without a type.
    ''' </summary>
    Private Function Count(Optional cPropMaterial_MatType As eMatType = CType(0, eMatType)) As Integer Implements cPropMaterial.Count
        Return ObjInner.Count(cPropMaterial_MatType)
    End Function
    Private Function Delete(cPropMaterial_Name As String) As Integer Implements cPropMaterial.Delete
        Return ObjInner.Delete(cPropMaterial_Name)
    End Function
    ''' <summary>
    ''' All five damping values are outputs. Temp is optional and defaults to 0 here, as in every
    ''' temperature-aware method of this class.
    ''' </summary>
    Private Function GetDamping(cPropMaterial_Name As String, ByRef cPropMaterial_ModalRatio As Double, ByRef cPropMaterial_ViscousMassCoeff As Double, ByRef cPropMaterial_ViscousStiffCoeff As Double, ByRef cPropMaterial_HystereticMassCoeff As Double, ByRef cPropMaterial_HystereticStiffCoeff As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetDamping
        Return ObjInner.GetDamping(cPropMaterial_Name, cPropMaterial_ModalRatio, cPropMaterial_ViscousMassCoeff, cPropMaterial_ViscousStiffCoeff, cPropMaterial_HystereticMassCoeff, cPropMaterial_HystereticStiffCoeff, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' Takes no material name. NumberLoads and both arrays are outputs; the arrays are ByRef, so
    ''' arrays set by the program replace the caller's.
    ''' </summary>
    Private Function GetMassSource(ByRef cPropMaterial_MyOption As Integer, ByRef cPropMaterial_NumberLoads As Integer, ByRef cPropMaterial_LoadPat() As String, ByRef cPropMaterial_SF() As Double) As Integer Implements cPropMaterial.GetMassSource
        Return ObjInner.GetMassSource(cPropMaterial_MyOption, cPropMaterial_NumberLoads, cPropMaterial_LoadPat, cPropMaterial_SF)
    End Function
    Private Function GetMaterial(cPropMaterial_Name As String, ByRef cPropMaterial_MatType As eMatType, ByRef cPropMaterial_Color As Integer, ByRef cPropMaterial_Notes As String, ByRef cPropMaterial_GUID As String) As Integer Implements cPropMaterial.GetMaterial
        Return ObjInner.GetMaterial(cPropMaterial_Name, cPropMaterial_MatType, cPropMaterial_Color, cPropMaterial_Notes, cPropMaterial_GUID)
    End Function
    ''' <summary>
    ''' Anisotropic and orthotropic values come back as arrays rather than scalars. The wrapper
    ''' neither sizes nor reads them.
    ''' </summary>
    Private Function GetMPAnisotropic(cPropMaterial_Name As String, ByRef cPropMaterial_E() As Double, ByRef cPropMaterial_U() As Double, ByRef cPropMaterial_A() As Double, ByRef cPropMaterial_G() As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetMPAnisotropic
        Return ObjInner.GetMPAnisotropic(cPropMaterial_Name, cPropMaterial_E, cPropMaterial_U, cPropMaterial_A, cPropMaterial_G, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' Returns G alongside E, U and A, whereas SetMPIsotropic accepts only E, U and A.
    ''' </summary>
    Private Function GetMPIsotropic(cPropMaterial_Name As String, ByRef cPropMaterial_E As Double, ByRef cPropMaterial_U As Double, ByRef cPropMaterial_A As Double, ByRef cPropMaterial_G As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetMPIsotropic
        Return ObjInner.GetMPIsotropic(cPropMaterial_Name, cPropMaterial_E, cPropMaterial_U, cPropMaterial_A, cPropMaterial_G, cPropMaterial_Temp)
    End Function
    Private Function GetMPOrthotropic(cPropMaterial_Name As String, ByRef cPropMaterial_E() As Double, ByRef cPropMaterial_U() As Double, ByRef cPropMaterial_A() As Double, ByRef cPropMaterial_G() As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetMPOrthotropic
        Return ObjInner.GetMPOrthotropic(cPropMaterial_Name, cPropMaterial_E, cPropMaterial_U, cPropMaterial_A, cPropMaterial_G, cPropMaterial_Temp)
    End Function
    Private Function GetMPUniaxial(cPropMaterial_Name As String, ByRef cPropMaterial_E As Double, ByRef cPropMaterial_A As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetMPUniaxial
        Return ObjInner.GetMPUniaxial(cPropMaterial_Name, cPropMaterial_E, cPropMaterial_A, cPropMaterial_Temp)
    End Function
    Private Function GetNameList(ByRef cPropMaterial_NumberNames As Integer, ByRef cPropMaterial_MyName() As String, Optional cPropMaterial_MatType As eMatType = CType(0, eMatType)) As Integer Implements cPropMaterial.GetNameList
        Return ObjInner.GetNameList(cPropMaterial_NumberNames, cPropMaterial_MyName, cPropMaterial_MatType)
    End Function
    ''' <summary>
    ''' There are three concrete getters. GetOConcrete_1 inserts FinalSlope between StrainUltimate
    ''' and FrictionAngle. GetOConcrete_2 also inserts eFc right after Fc. Because forwarding is
    ''' positional, a parameter added to one variant must be placed identically in both its
    ''' signature and its inner call.
    ''' </summary>
    Private Function GetOConcrete(cPropMaterial_Name As String, ByRef cPropMaterial_Fc As Double, ByRef cPropMaterial_IsLightweight As Boolean, ByRef cPropMaterial_FcsFactor As Double, ByRef cPropMaterial_SSType As Integer, ByRef cPropMaterial_SSHysType As Integer, ByRef cPropMaterial_StrainAtFc As Double, ByRef cPropMaterial_StrainUltimate As Double, ByRef cPropMaterial_FrictionAngle As Double, ByRef cPropMaterial_DilatationalAngle As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetOConcrete
        Return ObjInner.GetOConcrete(cPropMaterial_Name, cPropMaterial_Fc, cPropMaterial_IsLightweight, cPropMaterial_FcsFactor, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_StrainAtFc, cPropMaterial_StrainUltimate, cPropMaterial_FrictionAngle, cPropMaterial_DilatationalAngle, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' Same as GetOConcrete apart from FinalSlope, which sits between StrainUltimate and
    ''' FrictionAngle.
    ''' </summary>
    Private Function GetOConcrete_1(cPropMaterial_Name As String, ByRef cPropMaterial_Fc As Double, ByRef cPropMaterial_IsLightweight As Boolean, ByRef cPropMaterial_FcsFactor As Double, ByRef cPropMaterial_SSType As Integer, ByRef cPropMaterial_SSHysType As Integer, ByRef cPropMaterial_StrainAtFc As Double, ByRef cPropMaterial_StrainUltimate As Double, ByRef cPropMaterial_FinalSlope As Double, ByRef cPropMaterial_FrictionAngle As Double, ByRef cPropMaterial_DilatationalAngle As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetOConcrete_1
        Return ObjInner.GetOConcrete_1(cPropMaterial_Name, cPropMaterial_Fc, cPropMaterial_IsLightweight, cPropMaterial_FcsFactor, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_StrainAtFc, cPropMaterial_StrainUltimate, cPropMaterial_FinalSlope, cPropMaterial_FrictionAngle, cPropMaterial_DilatationalAngle, cPropMaterial_Temp)
    End Function
    Private Function GetONoDesign(cPropMaterial_Name As String, ByRef cPropMaterial_FrictionAngle As Double, ByRef cPropMaterial_DilatationalAngle As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetONoDesign
        Return ObjInner.GetONoDesign(cPropMaterial_Name, cPropMaterial_FrictionAngle, cPropMaterial_DilatationalAngle, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' SSType and SSHysType are plain integers here and in every other getter and setter; no enum
    ''' or range check is applied. GetORebar_1 adds FinalSlope between StrainUltimate and
    ''' UseCaltransSSDefaults.
    ''' </summary>
    Private Function GetORebar(cPropMaterial_Name As String, ByRef cPropMaterial_Fy As Double, ByRef cPropMaterial_Fu As Double, ByRef cPropMaterial_EFy As Double, ByRef cPropMaterial_EFu As Double, ByRef cPropMaterial_SSType As Integer, ByRef cPropMaterial_SSHysType As Integer, ByRef cPropMaterial_StrainAtHardening As Double, ByRef cPropMaterial_StrainUltimate As Double, ByRef cPropMaterial_UseCaltransSSDefaults As Boolean, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetORebar
        Return ObjInner.GetORebar(cPropMaterial_Name, cPropMaterial_Fy, cPropMaterial_Fu, cPropMaterial_EFy, cPropMaterial_EFu, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_StrainAtHardening, cPropMaterial_StrainUltimate, cPropMaterial_UseCaltransSSDefaults, cPropMaterial_Temp)
    End Function
    Private Function GetORebar_1(cPropMaterial_Name As String, ByRef cPropMaterial_Fy As Double, ByRef cPropMaterial_Fu As Double, ByRef cPropMaterial_EFy As Double, ByRef cPropMaterial_EFu As Double, ByRef cPropMaterial_SSType As Integer, ByRef cPropMaterial_SSHysType As Integer, ByRef cPropMaterial_StrainAtHardening As Double, ByRef cPropMaterial_StrainUltimate As Double, ByRef cPropMaterial_FinalSlope As Double, ByRef cPropMaterial_UseCaltransSSDefaults As Boolean, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetORebar_1
        Return ObjInner.GetORebar_1(cPropMaterial_Name, cPropMaterial_Fy, cPropMaterial_Fu, cPropMaterial_EFy, cPropMaterial_EFu, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_StrainAtHardening, cPropMaterial_StrainUltimate, cPropMaterial_FinalSlope, cPropMaterial_UseCaltransSSDefaults, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' GetOSteel_1 adds FinalSlope after StrainAtRupture, just before Temp.
    ''' </summary>
    Private Function GetOSteel(cPropMaterial_Name As String, ByRef cPropMaterial_Fy As Double, ByRef cPropMaterial_Fu As Double, ByRef cPropMaterial_EFy As Double, ByRef cPropMaterial_EFu As Double, ByRef cPropMaterial_SSType As Integer, ByRef cPropMaterial_SSHysType As Integer, ByRef cPropMaterial_StrainAtHardening As Double, ByRef cPropMaterial_StrainAtMaxStress As Double, ByRef cPropMaterial_StrainAtRupture As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetOSteel
        Return ObjInner.GetOSteel(cPropMaterial_Name, cPropMaterial_Fy, cPropMaterial_Fu, cPropMaterial_EFy, cPropMaterial_EFu, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_StrainAtHardening, cPropMaterial_StrainAtMaxStress, cPropMaterial_StrainAtRupture, cPropMaterial_Temp)
    End Function
    Private Function GetOSteel_1(cPropMaterial_Name As String, ByRef cPropMaterial_Fy As Double, ByRef cPropMaterial_Fu As Double, ByRef cPropMaterial_EFy As Double, ByRef cPropMaterial_EFu As Double, ByRef cPropMaterial_SSType As Integer, ByRef cPropMaterial_SSHysType As Integer, ByRef cPropMaterial_StrainAtHardening As Double, ByRef cPropMaterial_StrainAtMaxStress As Double, ByRef cPropMaterial_StrainAtRupture As Double, ByRef cPropMaterial_FinalSlope As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetOSteel_1
        Return ObjInner.GetOSteel_1(cPropMaterial_Name, cPropMaterial_Fy, cPropMaterial_Fu, cPropMaterial_EFy, cPropMaterial_EFu, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_StrainAtHardening, cPropMaterial_StrainAtMaxStress, cPropMaterial_StrainAtRupture, cPropMaterial_FinalSlope, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' GetOTendon_1 adds FinalSlope after SSHysType, just before Temp.
    ''' </summary>
    Private Function GetOTendon(cPropMaterial_Name As String, ByRef cPropMaterial_Fy As Double, ByRef cPropMaterial_Fu As Double, ByRef cPropMaterial_SSType As Integer, ByRef cPropMaterial_SSHysType As Integer, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetOTendon
        Return ObjInner.GetOTendon(cPropMaterial_Name, cPropMaterial_Fy, cPropMaterial_Fu, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_Temp)
    End Function
    Private Function GetOTendon_1(cPropMaterial_Name As String, ByRef cPropMaterial_Fy As Double, ByRef cPropMaterial_Fu As Double, ByRef cPropMaterial_SSType As Integer, ByRef cPropMaterial_SSHysType As Integer, ByRef cPropMaterial_FinalSlope As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetOTendon_1
        Return ObjInner.GetOTendon_1(cPropMaterial_Name, cPropMaterial_Fy, cPropMaterial_Fu, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_FinalSlope, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' NumberPoints and the three arrays are outputs. SectName and RebarArea are optional, default
    ''' to an empty string and 0, and are forwarded unchanged; SetSSCurve takes neither.
    ''' </summary>
    Private Function GetSSCurve(cPropMaterial_Name As String, ByRef cPropMaterial_NumberPoints As Integer, ByRef cPropMaterial_PointID() As Integer, ByRef cPropMaterial_Strain() As Double, ByRef cPropMaterial_Stress() As Double, Optional cPropMaterial_SectName As String = "", Optional cPropMaterial_RebarArea As Double = 0, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetSSCurve
        Return ObjInner.GetSSCurve(cPropMaterial_Name, cPropMaterial_NumberPoints, cPropMaterial_PointID, cPropMaterial_Strain, cPropMaterial_Stress, cPropMaterial_SectName, cPropMaterial_RebarArea, cPropMaterial_Temp)
    End Function
    Private Function GetTemp(cPropMaterial_Name As String, ByRef cPropMaterial_NumberItems As Integer, ByRef cPropMaterial_Temp() As Double) As Integer Implements cPropMaterial.GetTemp
        Return ObjInner.GetTemp(cPropMaterial_Name, cPropMaterial_NumberItems, cPropMaterial_Temp)
    End Function
    Private Function GetTypeOAPI(cPropMaterial_Name As String, ByRef cPropMaterial_MatType As eMatType, ByRef cPropMaterial_SymType As Integer) As Integer Implements cPropMaterial.GetTypeOAPI
        Return ObjInner.GetTypeOAPI(cPropMaterial_Name, cPropMaterial_MatType, cPropMaterial_SymType)
    End Function
    ''' <summary>
    ''' W and M come back as two separate outputs. SetWeightAndMass takes a single Value plus
    ''' MyOption instead.
    ''' </summary>
    Private Function GetWeightAndMass(cPropMaterial_Name As String, ByRef cPropMaterial_W As Double, ByRef cPropMaterial_M As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetWeightAndMass
        Return ObjInner.GetWeightAndMass(cPropMaterial_Name, cPropMaterial_W, cPropMaterial_M, cPropMaterial_Temp)
    End Function
    Private Function SetDamping(cPropMaterial_Name As String, cPropMaterial_ModalRatio As Double, cPropMaterial_ViscousMassCoeff As Double, cPropMaterial_ViscousStiffCoeff As Double, cPropMaterial_HystereticMassCoeff As Double, cPropMaterial_HystereticStiffCoeff As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetDamping
        Return ObjInner.SetDamping(cPropMaterial_Name, cPropMaterial_ModalRatio, cPropMaterial_ViscousMassCoeff, cPropMaterial_ViscousStiffCoeff, cPropMaterial_HystereticMassCoeff, cPropMaterial_HystereticStiffCoeff, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' Unlike GetMassSource, MyOption and NumberLoads are inputs here. NumberLoads is forwarded
    ''' without being compared to the lengths of LoadPat and SF, so keeping them consistent is the
    ''' caller's job.
    ''' </summary>
    Private Function SetMassSource(cPropMaterial_MyOption As Integer, cPropMaterial_NumberLoads As Integer, ByRef cPropMaterial_LoadPat() As String, ByRef cPropMaterial_SF() As Double) As Integer Implements cPropMaterial.SetMassSource
        Return ObjInner.SetMassSource(cPropMaterial_MyOption, cPropMaterial_NumberLoads, cPropMaterial_LoadPat, cPropMaterial_SF)
    End Function
    ''' <summary>
    ''' Color defaults to -1, and Notes and GUID default to empty strings. All three are forwarded
    ''' as is, and their effect is left to the program.
    ''' </summary>
    Private Function SetMaterial(cPropMaterial_Name As String, cPropMaterial_MatType As eMatType, Optional cPropMaterial_Color As Integer = -1, Optional cPropMaterial_Notes As String = "", Optional cPropMaterial_GUID As String = "") As Integer Implements cPropMaterial.SetMaterial
        Return ObjInner.SetMaterial(cPropMaterial_Name, cPropMaterial_MatType, cPropMaterial_Color, cPropMaterial_Notes, cPropMaterial_GUID)
    End Function
    ''' <summary>
    ''' The arrays are ByRef even though this is a setter. The wrapper passes them through without
    ''' reading them.
    ''' </summary>
    Private Function SetMPAnisotropic(cPropMaterial_Name As String, ByRef cPropMaterial_E() As Double, ByRef cPropMaterial_U() As Double, ByRef cPropMaterial_A() As Double, ByRef cPropMaterial_G() As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetMPAnisotropic
        Return ObjInner.SetMPAnisotropic(cPropMaterial_Name, cPropMaterial_E, cPropMaterial_U, cPropMaterial_A, cPropMaterial_G, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' Takes no G, unlike GetMPIsotropic, which returns one.
    ''' </summary>
    Private Function SetMPIsotropic(cPropMaterial_Name As String, cPropMaterial_E As Double, cPropMaterial_U As Double, cPropMaterial_A As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetMPIsotropic
        Return ObjInner.SetMPIsotropic(cPropMaterial_Name, cPropMaterial_E, cPropMaterial_U, cPropMaterial_A, cPropMaterial_Temp)
    End Function
    Private Function SetMPOrthotropic(cPropMaterial_Name As String, ByRef cPropMaterial_E() As Double, ByRef cPropMaterial_U() As Double, ByRef cPropMaterial_A() As Double, ByRef cPropMaterial_G() As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetMPOrthotropic
        Return ObjInner.SetMPOrthotropic(cPropMaterial_Name, cPropMaterial_E, cPropMaterial_U, cPropMaterial_A, cPropMaterial_G, cPropMaterial_Temp)
    End Function
    Private Function SetMPUniaxial(cPropMaterial_Name As String, cPropMaterial_E As Double, cPropMaterial_A As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetMPUniaxial
        Return ObjInner.SetMPUniaxial(cPropMaterial_Name, cPropMaterial_E, cPropMaterial_A, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' FrictionAngle and DilatationalAngle are optional and default to 0 here, although
    ''' GetOConcrete always returns them. Omitting them sends 0, not the stored values.
    ''' </summary>
    Private Function SetOConcrete(cPropMaterial_Name As String, cPropMaterial_Fc As Double, cPropMaterial_IsLightweight As Boolean, cPropMaterial_FcsFactor As Double, cPropMaterial_SSType As Integer, cPropMaterial_SSHysType As Integer, cPropMaterial_StrainAtFc As Double, cPropMaterial_StrainUltimate As Double, Optional cPropMaterial_FrictionAngle As Double = 0, Optional cPropMaterial_DilatationalAngle As Double = 0, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetOConcrete
        Return ObjInner.SetOConcrete(cPropMaterial_Name, cPropMaterial_Fc, cPropMaterial_IsLightweight, cPropMaterial_FcsFactor, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_StrainAtFc, cPropMaterial_StrainUltimate, cPropMaterial_FrictionAngle, cPropMaterial_DilatationalAngle, cPropMaterial_Temp)
    End Function
    Private Function SetOConcrete_1(cPropMaterial_Name As String, cPropMaterial_Fc As Double, cPropMaterial_IsLightweight As Boolean, cPropMaterial_FcsFactor As Double, cPropMaterial_SSType As Integer, cPropMaterial_SSHysType As Integer, cPropMaterial_StrainAtFc As Double, cPropMaterial_StrainUltimate As Double, cPropMaterial_FinalSlope As Double, Optional cPropMaterial_FrictionAngle As Double = 0, Optional cPropMaterial_DilatationalAngle As Double = 0, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetOConcrete_1
        Return ObjInner.SetOConcrete_1(cPropMaterial_Name, cPropMaterial_Fc, cPropMaterial_IsLightweight, cPropMaterial_FcsFactor, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_StrainAtFc, cPropMaterial_StrainUltimate, cPropMaterial_FinalSlope, cPropMaterial_FrictionAngle, cPropMaterial_DilatationalAngle, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' All three values after Name are optional and default to 0.
    ''' </summary>
    Private Function SetONoDesign(cPropMaterial_Name As String, Optional cPropMaterial_FrictionAngle As Double = 0, Optional cPropMaterial_DilatationalAngle As Double = 0, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetONoDesign
        Return ObjInner.SetONoDesign(cPropMaterial_Name, cPropMaterial_FrictionAngle, cPropMaterial_DilatationalAngle, cPropMaterial_Temp)
    End Function
    Private Function SetORebar(cPropMaterial_Name As String, cPropMaterial_Fy As Double, cPropMaterial_Fu As Double, cPropMaterial_EFy As Double, cPropMaterial_EFu As Double, cPropMaterial_SSType As Integer, cPropMaterial_SSHysType As Integer, cPropMaterial_StrainAtHardening As Double, cPropMaterial_StrainUltimate As Double, cPropMaterial_UseCaltransSSDefaults As Boolean, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetORebar
        Return ObjInner.SetORebar(cPropMaterial_Name, cPropMaterial_Fy, cPropMaterial_Fu, cPropMaterial_EFy, cPropMaterial_EFu, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_StrainAtHardening, cPropMaterial_StrainUltimate, cPropMaterial_UseCaltransSSDefaults, cPropMaterial_Temp)
    End Function
    Private Function SetORebar_1(cPropMaterial_Name As String, cPropMaterial_Fy As Double, cPropMaterial_Fu As Double, cPropMaterial_EFy As Double, cPropMaterial_EFu As Double, cPropMaterial_SSType As Integer, cPropMaterial_SSHysType As Integer, cPropMaterial_StrainAtHardening As Double, cPropMaterial_StrainUltimate As Double, cPropMaterial_FinalSlope As Double, cPropMaterial_UseCaltransSSDefaults As Boolean, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetORebar_1
        Return ObjInner.SetORebar_1(cPropMaterial_Name, cPropMaterial_Fy, cPropMaterial_Fu, cPropMaterial_EFy, cPropMaterial_EFu, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_StrainAtHardening, cPropMaterial_StrainUltimate, cPropMaterial_FinalSlope, cPropMaterial_UseCaltransSSDefaults, cPropMaterial_Temp)
    End Function
    Private Function SetOSteel(cPropMaterial_Name As String, cPropMaterial_Fy As Double, cPropMaterial_Fu As Double, cPropMaterial_EFy As Double, cPropMaterial_EFu As Double, cPropMaterial_SSType As Integer, cPropMaterial_SSHysType As Integer, cPropMaterial_StrainAtHardening As Double, cPropMaterial_StrainAtMaxStress As Double, cPropMaterial_StrainAtRupture As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetOSteel
        Return ObjInner.SetOSteel(cPropMaterial_Name, cPropMaterial_Fy, cPropMaterial_Fu, cPropMaterial_EFy, cPropMaterial_EFu, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_StrainAtHardening, cPropMaterial_StrainAtMaxStress, cPropMaterial_StrainAtRupture, cPropMaterial_Temp)
    End Function
    Private Function SetOSteel_1(cPropMaterial_Name As String, cPropMaterial_Fy As Double, cPropMaterial_Fu As Double, cPropMaterial_EFy As Double, cPropMaterial_EFu As Double, cPropMaterial_SSType As Integer, cPropMaterial_SSHysType As Integer, cPropMaterial_StrainAtHardening As Double, cPropMaterial_StrainAtMaxStress As Double, cPropMaterial_StrainAtRupture As Double, cPropMaterial_FinalSlope As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetOSteel_1
        Return ObjInner.SetOSteel_1(cPropMaterial_Name, cPropMaterial_Fy, cPropMaterial_Fu, cPropMaterial_EFy, cPropMaterial_EFu, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_StrainAtHardening, cPropMaterial_StrainAtMaxStress, cPropMaterial_StrainAtRupture, cPropMaterial_FinalSlope, cPropMaterial_Temp)
    End Function
    Private Function SetOTendon(cPropMaterial_Name As String, cPropMaterial_Fy As Double, cPropMaterial_Fu As Double, cPropMaterial_SSType As Integer, cPropMaterial_SSHysType As Integer, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetOTendon
        Return ObjInner.SetOTendon(cPropMaterial_Name, cPropMaterial_Fy, cPropMaterial_Fu, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_Temp)
    End Function
    Private Function SetOTendon_1(cPropMaterial_Name As String, cPropMaterial_Fy As Double, cPropMaterial_Fu As Double, cPropMaterial_SSType As Integer, cPropMaterial_SSHysType As Integer, cPropMaterial_FinalSlope As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetOTendon_1
        Return ObjInner.SetOTendon_1(cPropMaterial_Name, cPropMaterial_Fy, cPropMaterial_Fu, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_FinalSlope, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' NumberPoints, PointID, Strain and Stress are forwarded together without comparing counts, so
    ''' the arrays must agree with NumberPoints before the call.
    ''' </summary>
    Private Function SetSSCurve(cPropMaterial_Name As String, cPropMaterial_NumberPoints As Integer, ByRef cPropMaterial_PointID() As Integer, ByRef cPropMaterial_Strain() As Double, ByRef cPropMaterial_Stress() As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetSSCurve
        Return ObjInner.SetSSCurve(cPropMaterial_Name, cPropMaterial_NumberPoints, cPropMaterial_PointID, cPropMaterial_Strain, cPropMaterial_Stress, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' Here Temp is an array of temperatures, counted by NumberItems, not the optional scalar Temp
    ''' used by the other methods.
    ''' </summary>
    Private Function SetTemp(cPropMaterial_Name As String, cPropMaterial_NumberItems As Integer, ByRef cPropMaterial_Temp() As Double) As Integer Implements cPropMaterial.SetTemp
        Return ObjInner.SetTemp(cPropMaterial_Name, cPropMaterial_NumberItems, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' MyOption and Value are forwarded unchanged; the wrapper does not interpret either.
    ''' </summary>
    Private Function SetWeightAndMass(cPropMaterial_Name As String, cPropMaterial_MyOption As Integer, cPropMaterial_Value As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetWeightAndMass
        Return ObjInner.SetWeightAndMass(cPropMaterial_Name, cPropMaterial_MyOption, cPropMaterial_Value, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' All six subtype arguments are forwarded whatever MatType is. Their defaults are the enum
    ''' members named in the signature. Name is ByRef, as in AddMaterial.
    ''' </summary>
    Private Function AddQuick(ByRef cPropMaterial_Name As String, cPropMaterial_MatType As eMatType, Optional cPropMaterial_SteelType As eMatTypeSteel = eMatTypeSteel.ASTM_A992_Fy50, Optional cPropMaterial_ConcreteType As eMatTypeConcrete = eMatTypeConcrete.FC4000_NormalWeight, Optional cPropMaterial_AluminumType As eMatTypeAluminum = eMatTypeAluminum.SubType_6061_T6, Optional cPropMaterial_ColdFormedType As eMatTypeColdFormed = eMatTypeColdFormed.ASTM_A653SQGr50, Optional cPropMaterial_RebarType As eMatTypeRebar = eMatTypeRebar.ASTM_A615Gr60, Optional cPropMaterial_TendonType As eMatTypeTendon = eMatTypeTendon.ASTM_A416Gr270, Optional cPropMaterial_UserName As String = "") As Integer Implements cPropMaterial.AddQuick
        Return ObjInner.AddQuick(cPropMaterial_Name, cPropMaterial_MatType, cPropMaterial_SteelType, cPropMaterial_ConcreteType, cPropMaterial_AluminumType, cPropMaterial_ColdFormedType, cPropMaterial_RebarType, cPropMaterial_TendonType, cPropMaterial_UserName)
    End Function
    Private Function GetCoupledModelType(cPropMaterial_Name As String, ByRef cPropMaterial_MatCoupledType As eMatCoupledType, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetCoupledModelType
        ' The inner call is made only when CheckVersionMethod returns False. When it returns True,
        ' the program is never called and the ByRef MatCoupledType keeps the value the caller
        ' passed in. The same five arguments guard all four coupled-model and von Mises methods,
        ' so change them together.
        If Not CheckVersionMethod(1.008, 1.008, 1.008, 0, 0) Then
            Return ObjInner.GetCoupledModelType(cPropMaterial_Name, cPropMaterial_MatCoupledType, cPropMaterial_Temp)
        End If
        ' The wrapper produces -99 itself, without any call to the program.
        Return -99
    End Function
    ''' <summary>
    ''' Unlike the coupled-model and von Mises calls, the aluminum and cold-formed calls are
    ''' forwarded with no version check.
    ''' </summary>
    Private Function GetOAluminum(cPropMaterial_Name As String, ByRef cPropMaterial_MyType As Integer, ByRef cPropMaterial_Alloy As String, ByRef cPropMaterial_Fcy As Double, ByRef cPropMaterial_Fty As Double, ByRef cPropMaterial_Ftu As Double, ByRef cPropMaterial_Fsu As Double, ByRef cPropMaterial_SSHysType As Integer, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetOAluminum
        Return ObjInner.GetOAluminum(cPropMaterial_Name, cPropMaterial_MyType, cPropMaterial_Alloy, cPropMaterial_Fcy, cPropMaterial_Fty, cPropMaterial_Ftu, cPropMaterial_Fsu, cPropMaterial_SSHysType, cPropMaterial_Temp)
    End Function
    Private Function GetOColdFormed(cPropMaterial_Name As String, ByRef cPropMaterial_Fy As Double, ByRef cPropMaterial_Fu As Double, ByRef cPropMaterial_SSHysType As Integer, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetOColdFormed
        Return ObjInner.GetOColdFormed(cPropMaterial_Name, cPropMaterial_Fy, cPropMaterial_Fu, cPropMaterial_SSHysType, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' GetOConcrete_2 adds eFc right after Fc and keeps FinalSlope from GetOConcrete_1. Every later
    ''' argument shifts by one position relative to GetOConcrete_1.
    ''' </summary>
    Private Function GetOConcrete_2(cPropMaterial_Name As String, ByRef cPropMaterial_Fc As Double, ByRef cPropMaterial_eFc As Double, ByRef cPropMaterial_IsLightweight As Boolean, ByRef cPropMaterial_FcsFactor As Double, ByRef cPropMaterial_SSType As Integer, ByRef cPropMaterial_SSHysType As Integer, ByRef cPropMaterial_StrainAtFc As Double, ByRef cPropMaterial_StrainUltimate As Double, ByRef cPropMaterial_FinalSlope As Double, ByRef cPropMaterial_FrictionAngle As Double, ByRef cPropMaterial_DilatationalAngle As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetOConcrete_2
        Return ObjInner.GetOConcrete_2(cPropMaterial_Name, cPropMaterial_Fc, cPropMaterial_eFc, cPropMaterial_IsLightweight, cPropMaterial_FcsFactor, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_StrainAtFc, cPropMaterial_StrainUltimate, cPropMaterial_FinalSlope, cPropMaterial_FrictionAngle, cPropMaterial_DilatationalAngle, cPropMaterial_Temp)
    End Function
    Private Function GetVonMisesPlasticityParameters(cPropMaterial_Name As String, ByRef cPropMaterial_UseIsoLinHardening As Boolean, ByRef cPropMaterial_IsoLinHardeningModulus As Double, ByRef cPropMaterial_UseIsoNLHardening As Boolean, ByRef cPropMaterial_IsoNLUltimateStressRatio As Double, ByRef cPropMaterial_IsoNLHardeningRate As Double, ByRef cPropMaterial_UseKinLinHardening As Boolean, ByRef cPropMaterial_KinLinHardeningModulus As Double, ByRef cPropMaterial_YieldStress As Double, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.GetVonMisesPlasticityParameters
        ' Same gate as GetCoupledModelType. When it blocks, all eight ByRef outputs stay as the
        ' caller passed them and -99 is returned.
        If Not CheckVersionMethod(1.008, 1.008, 1.008, 0, 0) Then
            Return ObjInner.GetVonMisesPlasticityParameters(cPropMaterial_Name, cPropMaterial_UseIsoLinHardening, cPropMaterial_IsoLinHardeningModulus, cPropMaterial_UseIsoNLHardening, cPropMaterial_IsoNLUltimateStressRatio, cPropMaterial_IsoNLHardeningRate, cPropMaterial_UseKinLinHardening, cPropMaterial_KinLinHardeningModulus, cPropMaterial_YieldStress, cPropMaterial_Temp)
        End If
        Return -99
    End Function
    Private Function SetCoupledModelType(cPropMaterial_Name As String, cPropMaterial_MatCoupledType As eMatCoupledType, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetCoupledModelType
        ' Same gate as GetCoupledModelType. When it blocks, nothing reaches the program and -99 is
        ' returned.
        If Not CheckVersionMethod(1.008, 1.008, 1.008, 0, 0) Then
            Return ObjInner.SetCoupledModelType(cPropMaterial_Name, cPropMaterial_MatCoupledType, cPropMaterial_Temp)
        End If
        Return -99
    End Function
    Private Function SetOAluminum(cPropMaterial_Name As String, cPropMaterial_MyType As Integer, cPropMaterial_Alloy As String, cPropMaterial_Fcy As Double, cPropMaterial_Fty As Double, cPropMaterial_Ftu As Double, cPropMaterial_Fsu As Double, cPropMaterial_SSHysType As Integer, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetOAluminum
        Return ObjInner.SetOAluminum(cPropMaterial_Name, cPropMaterial_MyType, cPropMaterial_Alloy, cPropMaterial_Fcy, cPropMaterial_Fty, cPropMaterial_Ftu, cPropMaterial_Fsu, cPropMaterial_SSHysType, cPropMaterial_Temp)
    End Function
    Private Function SetOColdFormed(cPropMaterial_Name As String, cPropMaterial_Fy As Double, cPropMaterial_Fu As Double, cPropMaterial_SSHysType As Integer, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetOColdFormed
        Return ObjInner.SetOColdFormed(cPropMaterial_Name, cPropMaterial_Fy, cPropMaterial_Fu, cPropMaterial_SSHysType, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' eFc follows Fc as in GetOConcrete_2. FrictionAngle and DilatationalAngle default to 0 when
    ''' omitted.
    ''' </summary>
    Private Function SetOConcrete_2(cPropMaterial_Name As String, cPropMaterial_Fc As Double, cPropMaterial_eFc As Double, cPropMaterial_IsLightweight As Boolean, cPropMaterial_FcsFactor As Double, cPropMaterial_SSType As Integer, cPropMaterial_SSHysType As Integer, cPropMaterial_StrainAtFc As Double, cPropMaterial_StrainUltimate As Double, cPropMaterial_FinalSlope As Double, Optional cPropMaterial_FrictionAngle As Double = 0, Optional cPropMaterial_DilatationalAngle As Double = 0, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetOConcrete_2
        Return ObjInner.SetOConcrete_2(cPropMaterial_Name, cPropMaterial_Fc, cPropMaterial_eFc, cPropMaterial_IsLightweight, cPropMaterial_FcsFactor, cPropMaterial_SSType, cPropMaterial_SSHysType, cPropMaterial_StrainAtFc, cPropMaterial_StrainUltimate, cPropMaterial_FinalSlope, cPropMaterial_FrictionAngle, cPropMaterial_DilatationalAngle, cPropMaterial_Temp)
    End Function
    ''' <summary>
    ''' YieldStress is optional and defaults to 0 here, while GetVonMisesPlasticityParameters always
    ''' returns it.
    ''' </summary>
    Private Function SetVonMisesPlasticityParameters(cPropMaterial_Name As String, cPropMaterial_UseIsoLinHardening As Boolean, cPropMaterial_IsoLinHardeningModulus As Double, cPropMaterial_UseIsoNLHardening As Boolean, cPropMaterial_IsoNLUltimateStressRatio As Double, cPropMaterial_IsoNLHardeningRate As Double, cPropMaterial_UseKinLinHardening As Boolean, cPropMaterial_KinLinHardeningModulus As Double, Optional cPropMaterial_YieldStress As Double = 0, Optional cPropMaterial_Temp As Double = 0) As Integer Implements cPropMaterial.SetVonMisesPlasticityParameters
        ' Same gate as the other three coupled-model and von Mises methods.
        If Not CheckVersionMethod(1.008, 1.008, 1.008, 0, 0) Then
            Return ObjInner.SetVonMisesPlasticityParameters(cPropMaterial_Name, cPropMaterial_UseIsoLinHardening, cPropMaterial_IsoLinHardeningModulus, cPropMaterial_UseIsoNLHardening, cPropMaterial_IsoNLUltimateStressRatio, cPropMaterial_IsoNLHardeningRate, cPropMaterial_UseKinLinHardening, cPropMaterial_KinLinHardeningModulus, cPropMaterial_YieldStress, cPropMaterial_Temp)
        End If
        Return -99
    End Function
#End Region

#Region "Properties"
    ''' <summary>
    ''' Cached child wrapper. It stays Nothing until TimeDep is first read.
    ''' </summary>
    Dim m_TimeDep As wPropMaterialTD
    Private ReadOnly Property TimeDep As cPropMaterialTD Implements cPropMaterial.TimeDep
        Get
            ' Built on first access and reused afterwards, so every caller shares one
            ' wPropMaterialTD. If SafeProp or the constructor throws, m_TimeDep stays Nothing and
            ' the next read tries again.
            If (m_TimeDep Is Nothing) Then
                ' The child is constructed with this wrapper's OAPIVersionNumberGUI, so both
                ' wrappers carry the same version number.
                m_TimeDep = New wPropMaterialTD(Me.SafeProp(Of cPropMaterialTD)(Function(t) t.TimeDep), Me.OAPIVersionNumberGUI)
            End If
            Return m_TimeDep
        End Get
    End Property
#End Region

End Class
