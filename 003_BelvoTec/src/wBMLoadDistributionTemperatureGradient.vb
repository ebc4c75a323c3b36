' Exposes temperature gradient load distributions through the
' cBMLoadDistributionTemperatureGradient interface, forwarding each call with unchanged arguments
' to ObjInner and returning the inner Integer result. It has the same name-based management calls
' as the other load distribution wrappers. It also carries get/set pairs for two code data sets
' and for three user-defined forms. Each pair uses one argument order, so values read by a getter
' can be written back by its setter. GetLoadingCode returns Code and UserType for a named
' distribution, and SetIRC62017Data takes only a name.
Option Strict Off
Option Explicit On

Friend Class wBMLoadDistributionTemperatureGradient
    Inherits cWrapper(Of cBMLoadDistributionTemperatureGradient)
    Implements cBMLoadDistributionTemperatureGradient
    Private Function cBMLoadDistributionTemperatureGradient_Count() As Integer Implements cBMLoadDistributionTemperatureGradient.Count
        cBMLoadDistributionTemperatureGradient_Count = ObjInner.Count
    End Function
    ''' <summary>
    ''' NumberNames and MyName are ByRef outputs written by the inner call.
    ''' </summary>
    Private Function cBMLoadDistributionTemperatureGradient_GetNameList(ByRef NumberNames As Integer, ByRef MyName() As String) As Integer Implements cBMLoadDistributionTemperatureGradient.GetNameList
        cBMLoadDistributionTemperatureGradient_GetNameList = ObjInner.GetNameList(NumberNames, MyName)
    End Function
    Private Function cBMLoadDistributionTemperatureGradient_Delete(ByVal Name As String) As Integer Implements cBMLoadDistributionTemperatureGradient.Delete
        cBMLoadDistributionTemperatureGradient_Delete = ObjInner.Delete(Name)
    End Function
    Private Function cBMLoadDistributionTemperatureGradient_ChangeName(ByVal Name As String, ByVal Newname As String) As Integer Implements cBMLoadDistributionTemperatureGradient.ChangeName
        cBMLoadDistributionTemperatureGradient_ChangeName = ObjInner.ChangeName(Name, Newname)
    End Function
    ''' <summary>
    ''' Name is ByRef, so the name the inner call leaves for the new distribution is returned to the
    ''' caller.
    ''' </summary>
    Private Function cBMLoadDistributionTemperatureGradient_AddNew(ByRef Name As String) As Integer Implements cBMLoadDistributionTemperatureGradient.AddNew
        cBMLoadDistributionTemperatureGradient_AddNew = ObjInner.AddNew(Name)
    End Function
    ''' <summary>
    ''' Only Name is ByRef; LoadDistributionToCopy is passed by value.
    ''' </summary>
    Private Function cBMLoadDistributionTemperatureGradient_AddCopy(ByRef Name As String, ByVal LoadDistributionToCopy As String) As Integer Implements cBMLoadDistributionTemperatureGradient.AddCopy
        cBMLoadDistributionTemperatureGradient_AddCopy = ObjInner.AddCopy(Name, LoadDistributionToCopy)
    End Function
    ''' <summary>
    ''' Code and UserType are ByRef outputs, and no member in this file takes either of them as
    ''' input.
    ''' </summary>
    Private Function cBMLoadDistributionTemperatureGradient_GetLoadingCode(ByVal Name As String, ByRef Code As Integer, ByRef UserType As Integer) As Integer Implements cBMLoadDistributionTemperatureGradient.GetLoadingCode
        cBMLoadDistributionTemperatureGradient_GetLoadingCode = ObjInner.GetLoadingCode(Name, Code, UserType)
    End Function
    ''' <summary>
    ''' Zone and NegTempMultiplier come back ByRef for the named distribution.
    ''' </summary>
    Private Function cBMLoadDistributionTemperatureGradient_GetAASHTOData(ByVal Name As String, ByRef Zone As Integer, ByRef NegTempMultiplier As Double) As Integer Implements cBMLoadDistributionTemperatureGradient.GetAASHTOData
        cBMLoadDistributionTemperatureGradient_GetAASHTOData = ObjInner.GetAASHTOData(Name, Zone, NegTempMultiplier)
    End Function
    ''' <summary>
    ''' Takes Zone and NegTempMultiplier in the same order that GetAASHTOData returns them.
    ''' </summary>
    Private Function cBMLoadDistributionTemperatureGradient_SetAASHTOData(ByVal Name As String, ByVal Zone As Integer, ByVal NegTempMultiplier As Double) As Integer Implements cBMLoadDistributionTemperatureGradient.SetAASHTOData
        cBMLoadDistributionTemperatureGradient_SetAASHTOData = ObjInner.SetAASHTOData(Name, Zone, NegTempMultiplier)
    End Function
    ''' <summary>
    ''' Takes only Name; unlike the other code setters in this file, it passes no values to the
    ''' inner call.
    ''' </summary>
    Private Function cBMLoadDistributionTemperatureGradient_SetIRC62017Data(ByVal Name As String) As Integer Implements cBMLoadDistributionTemperatureGradient.SetIRC62017Data
        cBMLoadDistributionTemperatureGradient_SetIRC62017Data = ObjInner.SetIRC62017Data(Name)
    End Function
    ''' <summary>
    ''' All four values after Name are ByRef outputs, including the UseArchFactor flag.
    ''' </summary>
    Private Function cBMLoadDistributionTemperatureGradient_GetJTGD60Data(ByVal Name As String, ByRef OverlayType As Integer, ByRef AsphaltThickness As Double, ByRef NegTempMultiplier As Double, ByRef UseArchFactor As Boolean) As Integer Implements cBMLoadDistributionTemperatureGradient.GetJTGD60Data
        cBMLoadDistributionTemperatureGradient_GetJTGD60Data = ObjInner.GetJTGD60Data(Name, OverlayType, AsphaltThickness, NegTempMultiplier, UseArchFactor)
    End Function
    ''' <summary>
    ''' Uses the same order as GetJTGD60Data, with every argument ByVal.
    ''' </summary>
    Private Function cBMLoadDistributionTemperatureGradient_SetJTGD60Data(ByVal Name As String, ByVal OverlayType As Integer, ByVal AsphaltThickness As Double, ByVal NegTempMultiplier As Double, ByVal UseArchFactor As Boolean) As Integer Implements cBMLoadDistributionTemperatureGradient.SetJTGD60Data
        cBMLoadDistributionTemperatureGradient_SetJTGD60Data = ObjInner.SetJTGD60Data(Name, OverlayType, AsphaltThickness, NegTempMultiplier, UseArchFactor)
    End Function
    ''' <summary>
    ''' Returns d1 and d4 plus three positive and three negative temperature values, all ByRef.
    ''' </summary>
    Private Function cBMLoadDistributionTemperatureGradient_GetUserAASHTOData(ByVal Name As String, ByRef d1 As Double, ByRef d4 As Double, ByRef T1Pos As Double, ByRef T2Pos As Double, ByRef T3Pos As Double, ByRef T1Neg As Double, ByRef T2Neg As Double, ByRef T3Neg As Double) As Integer Implements cBMLoadDistributionTemperatureGradient.GetUserAASHTOData
        cBMLoadDistributionTemperatureGradient_GetUserAASHTOData = ObjInner.GetUserAASHTOData(Name, d1, d4, T1Pos, T2Pos, T3Pos, T1Neg, T2Neg, T3Neg)
    End Function
    ''' <summary>
    ''' Mirrors GetUserAASHTOData argument for argument, all ByVal.
    ''' </summary>
    Private Function cBMLoadDistributionTemperatureGradient_SetUserAASHTOData(ByVal Name As String, ByVal d1 As Double, ByVal d4 As Double, ByVal T1Pos As Double, ByVal T2Pos As Double, ByVal T3Pos As Double, ByVal T1Neg As Double, ByVal T2Neg As Double, ByVal T3Neg As Double) As Integer Implements cBMLoadDistributionTemperatureGradient.SetUserAASHTOData
        cBMLoadDistributionTemperatureGradient_SetUserAASHTOData = ObjInner.SetUserAASHTOData(Name, d1, d4, T1Pos, T2Pos, T3Pos, T1Neg, T2Neg, T3Neg)
    End Function
    ''' <summary>
    ''' A shorter user form than the AASHTO one: a single d1 value with two positive and two
    ''' negative temperatures, all ByRef.
    ''' </summary>
    Private Function cBMLoadDistributionTemperatureGradient_GetUserJTGD60Data(ByVal Name As String, ByRef d1 As Double, ByRef T1Pos As Double, ByRef T2Pos As Double, ByRef T1Neg As Double, ByRef T2Neg As Double) As Integer Implements cBMLoadDistributionTemperatureGradient.GetUserJTGD60Data
        cBMLoadDistributionTemperatureGradient_GetUserJTGD60Data = ObjInner.GetUserJTGD60Data(Name, d1, T1Pos, T2Pos, T1Neg, T2Neg)
    End Function
    ''' <summary>
    ''' Uses the same order as GetUserJTGD60Data, all ByVal.
    ''' </summary>
    Private Function cBMLoadDistributionTemperatureGradient_SetUserJTGD60Data(ByVal Name As String, ByVal d1 As Double, ByVal T1Pos As Double, ByVal T2Pos As Double, ByVal T1Neg As Double, ByVal T2Neg As Double) As Integer Implements cBMLoadDistributionTemperatureGradient.SetUserJTGD60Data
        cBMLoadDistributionTemperatureGradient_SetUserJTGD60Data = ObjInner.SetUserJTGD60Data(Name, d1, T1Pos, T2Pos, T1Neg, T2Neg)
    End Function
    ''' <summary>
    ''' NumberDistances and the two integer settings are ByRef scalars. The arrays d, TPos and TNeg
    ''' are ByRef, and the inner call fills or replaces them for the caller.
    ''' </summary>
    Private Function cBMLoadDistributionTemperatureGradient_GetUserGeneralData(ByVal Name As String, ByRef NumberDistances As Integer, ByRef DistanceThatMayVary As Integer, ByRef TempDifferencesToConsider As Integer, ByRef d() As Double, ByRef TPos() As Double, ByRef TNeg() As Double) As Integer Implements cBMLoadDistributionTemperatureGradient.GetUserGeneralData
        cBMLoadDistributionTemperatureGradient_GetUserGeneralData = ObjInner.GetUserGeneralData(Name, NumberDistances, DistanceThatMayVary, TempDifferencesToConsider, d, TPos, TNeg)
    End Function
    ''' <summary>
    ''' The three scalars are ByVal, while d, TPos and TNeg stay ByRef and go to the inner call
    ''' unchanged alongside NumberDistances.
    ''' </summary>
    Private Function cBMLoadDistributionTemperatureGradient_SetUserGeneralData(ByVal Name As String, ByVal NumberDistances As Integer, ByVal DistanceThatMayVary As Integer, ByVal TempDifferencesToConsider As Integer, ByRef d() As Double, ByRef TPos() As Double, ByRef TNeg() As Double) As Integer Implements cBMLoadDistributionTemperatureGradient.SetUserGeneralData
        cBMLoadDistributionTemperatureGradient_SetUserGeneralData = ObjInner.SetUserGeneralData(Name, NumberDistances, DistanceThatMayVary, TempDifferencesToConsider, d, TPos, TNeg)
    End Function
    ''' <summary>
    ''' Forwards the inner object and version to cWrapper; this class stores nothing else.
    ''' </summary>
    Public Sub New(ByVal innerObject As Object, ByVal version As Double)
        MyBase.New(innerObject, version)
    End Sub
End Class
