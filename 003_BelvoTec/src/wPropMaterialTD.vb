''' <summary>
''' Wraps the time-dependent material object reached through wPropMaterial.TimeDep. Every member is
''' Private and implements cPropMaterialTD, so it is reachable only through that interface.
''' Arguments are forwarded by position and the program's return code comes back unchanged. None of
''' these calls is version-gated.
''' </summary>
Friend Class wPropMaterialTD
    Inherits cWrapper(Of cPropMaterialTD)
    Implements cPropMaterialTD

    ''' <summary>
    ''' Built by wPropMaterial.TimeDep with its inner object and version number.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

#Region "Methods"
    ''' <summary>
    ''' Get and Set take the same ten values after Name in the same order, so a Get result can be
    ''' passed straight back. UseSeries is an Integer, not a Boolean, and is forwarded as is.
    ''' </summary>
    Private Function GetConcreteCEBFIP90(cPropMaterialTD_Name As String, ByRef cPropMaterialTD_ConsiderConcreteAge As Boolean, ByRef cPropMaterialTD_ConsiderConcreteCreep As Boolean, ByRef cPropMaterialTD_ConsiderConcreteShrinkage As Boolean, ByRef cPropMaterialTD_CEBFIPsCoefficient As Double, ByRef cPropMaterialTD_RelativeHumidity As Double, ByRef cPropMaterialTD_NotionalSize As Double, ByRef cPropMaterialTD_ShrinkageCoefficient As Double, ByRef cPropMaterialTD_ShrinkageStartAge As Double, ByRef cPropMaterialTD_UseSeries As Integer, ByRef cPropMaterialTD_NumberSeriesTerms As Integer, Optional cPropMaterialTD_Temp As Double = 0) As Integer Implements cPropMaterialTD.GetConcreteCEBFIP90
        Return ObjInner.GetConcreteCEBFIP90(cPropMaterialTD_Name, cPropMaterialTD_ConsiderConcreteAge, cPropMaterialTD_ConsiderConcreteCreep, cPropMaterialTD_ConsiderConcreteShrinkage, cPropMaterialTD_CEBFIPsCoefficient, cPropMaterialTD_RelativeHumidity, cPropMaterialTD_NotionalSize, cPropMaterialTD_ShrinkageCoefficient, cPropMaterialTD_ShrinkageStartAge, cPropMaterialTD_UseSeries, cPropMaterialTD_NumberSeriesTerms, cPropMaterialTD_Temp)
    End Function
    ''' <summary>
    ''' CEBFIPClass and UseSeries are plain integers, forwarded without range checks.
    ''' </summary>
    Private Function GetTendonCEBFIP90(cPropMaterialTD_Name As String, ByRef cPropMaterialTD_ConsiderSteelRelaxation As Boolean, ByRef cPropMaterialTD_CEBFIPClass As Integer, ByRef cPropMaterialTD_UseSeries As Integer, ByRef cPropMaterialTD_NumberSeriesTerms As Integer, Optional cPropMaterialTD_Temp As Double = 0) As Integer Implements cPropMaterialTD.GetTendonCEBFIP90
        Return ObjInner.GetTendonCEBFIP90(cPropMaterialTD_Name, cPropMaterialTD_ConsiderSteelRelaxation, cPropMaterialTD_CEBFIPClass, cPropMaterialTD_UseSeries, cPropMaterialTD_NumberSeriesTerms, cPropMaterialTD_Temp)
    End Function
    Private Function SetConcreteCEBFIP90(cPropMaterialTD_Name As String, cPropMaterialTD_ConsiderConcreteAge As Boolean, cPropMaterialTD_ConsiderConcreteCreep As Boolean, cPropMaterialTD_ConsiderConcreteShrinkage As Boolean, cPropMaterialTD_CEBFIPsCoefficient As Double, cPropMaterialTD_RelativeHumidity As Double, cPropMaterialTD_NotionalSize As Double, cPropMaterialTD_ShrinkageCoefficient As Double, cPropMaterialTD_ShrinkageStartAge As Double, cPropMaterialTD_UseSeries As Integer, cPropMaterialTD_NumberSeriesTerms As Integer, Optional cPropMaterialTD_Temp As Double = 0) As Integer Implements cPropMaterialTD.SetConcreteCEBFIP90
        Return ObjInner.SetConcreteCEBFIP90(cPropMaterialTD_Name, cPropMaterialTD_ConsiderConcreteAge, cPropMaterialTD_ConsiderConcreteCreep, cPropMaterialTD_ConsiderConcreteShrinkage, cPropMaterialTD_CEBFIPsCoefficient, cPropMaterialTD_RelativeHumidity, cPropMaterialTD_NotionalSize, cPropMaterialTD_ShrinkageCoefficient, cPropMaterialTD_ShrinkageStartAge, cPropMaterialTD_UseSeries, cPropMaterialTD_NumberSeriesTerms, cPropMaterialTD_Temp)
    End Function
    Private Function SetTendonCEBFIP90(cPropMaterialTD_Name As String, cPropMaterialTD_ConsiderSteelRelaxation As Boolean, cPropMaterialTD_CEBFIPClass As Integer, cPropMaterialTD_UseSeries As Integer, cPropMaterialTD_NumberSeriesTerms As Integer, Optional cPropMaterialTD_Temp As Double = 0) As Integer Implements cPropMaterialTD.SetTendonCEBFIP90
        Return ObjInner.SetTendonCEBFIP90(cPropMaterialTD_Name, cPropMaterialTD_ConsiderSteelRelaxation, cPropMaterialTD_CEBFIPClass, cPropMaterialTD_UseSeries, cPropMaterialTD_NumberSeriesTerms, cPropMaterialTD_Temp)
    End Function
    ''' <summary>
    ''' There is one scale factor each for age, creep and shrinkage, in the same order as the
    ''' Consider flags of the CEBFIP90 calls.
    ''' </summary>
    Private Function GetConcreteScaleFactors(cPropMaterialTD_Name As String, ByRef cPropMaterialTD_ScaleFactorAge As Double, ByRef cPropMaterialTD_ScaleFactorCreep As Double, ByRef cPropMaterialTD_ScaleFactorShrinkage As Double, Optional cPropMaterialTD_Temp As Double = 0) As Integer Implements cPropMaterialTD.GetConcreteScaleFactors
        Return ObjInner.GetConcreteScaleFactors(cPropMaterialTD_Name, cPropMaterialTD_ScaleFactorAge, cPropMaterialTD_ScaleFactorCreep, cPropMaterialTD_ScaleFactorShrinkage, cPropMaterialTD_Temp)
    End Function
    Private Function SetConcreteScaleFactors(cPropMaterialTD_Name As String, cPropMaterialTD_ScaleFactorAge As Double, cPropMaterialTD_ScaleFactorCreep As Double, cPropMaterialTD_ScaleFactorShrinkage As Double, Optional cPropMaterialTD_Temp As Double = 0) As Integer Implements cPropMaterialTD.SetConcreteScaleFactors
        Return ObjInner.SetConcreteScaleFactors(cPropMaterialTD_Name, cPropMaterialTD_ScaleFactorAge, cPropMaterialTD_ScaleFactorCreep, cPropMaterialTD_ScaleFactorShrinkage, cPropMaterialTD_Temp)
    End Function
    ''' <summary>
    ''' Tendons carry only a relaxation scale factor.
    ''' </summary>
    Private Function GetTendonScaleFactors(cPropMaterialTD_Name As String, ByRef cPropMaterialTD_ScaleFactorRelaxation As Double, Optional cPropMaterialTD_Temp As Double = 0) As Integer Implements cPropMaterialTD.GetTendonScaleFactors
        Return ObjInner.GetTendonScaleFactors(cPropMaterialTD_Name, cPropMaterialTD_ScaleFactorRelaxation, cPropMaterialTD_Temp)
    End Function
    Private Function SetTendonScaleFactors(cPropMaterialTD_Name As String, cPropMaterialTD_ScaleFactorRelaxation As Double, Optional cPropMaterialTD_Temp As Double = 0) As Integer Implements cPropMaterialTD.SetTendonScaleFactors
        Return ObjInner.SetTendonScaleFactors(cPropMaterialTD_Name, cPropMaterialTD_ScaleFactorRelaxation, cPropMaterialTD_Temp)
    End Function
#End Region

End Class
