''' <summary>
''' Relays each time-dependent material call to the inner object held by its cWrapper base and
''' returns that call's integer result unchanged. Its members are Private and bound through
''' Implements, so they are reached via a cPropMaterialTD reference, such as the one
''' wPropMaterial.TimeDep hands out. No method here checks a version or keeps state of its own.
''' </summary>
Friend Class wPropMaterialTD
    Inherits cWrapper(Of cPropMaterialTD)
    Implements cPropMaterialTD

    ''' <summary>
    ''' Passes the inner object and version to cWrapper. wPropMaterial supplies them from SafeProp
    ''' and OAPIVersionNumberGUI.
    ''' </summary>
    Public Sub New(objInner As Object, version As Double)
        MyBase.New(objInner, version)
    End Sub

#Region "Methods"
    ''' <summary>
    ''' Ten ByRef outputs come back positionally. Several adjacent ones share a type, so a reordered
    ''' argument here would compile and silently swap values.
    ''' </summary>
    Private Function GetConcreteCEBFIP90(Name As String, ByRef ConsiderConcreteAge As Boolean, ByRef ConsiderConcreteCreep As Boolean, ByRef ConsiderConcreteShrinkage As Boolean, ByRef CEBFIPsCoefficient As Double, ByRef RelativeHumidity As Double, ByRef NotionalSize As Double, ByRef ShrinkageCoefficient As Double, ByRef ShrinkageStartAge As Double, ByRef UseSeries As Integer, ByRef NumberSeriesTerms As Integer, Optional Temp As Double = 0) As Integer Implements cPropMaterialTD.GetConcreteCEBFIP90
        Return ObjInner.GetConcreteCEBFIP90(Name, ConsiderConcreteAge, ConsiderConcreteCreep, ConsiderConcreteShrinkage, CEBFIPsCoefficient, RelativeHumidity, NotionalSize, ShrinkageCoefficient, ShrinkageStartAge, UseSeries, NumberSeriesTerms, Temp)
    End Function
    ''' <summary>
    ''' One Boolean and three Integer outputs, read back through ByRef.
    ''' </summary>
    Private Function GetTendonCEBFIP90(Name As String, ByRef ConsiderSteelRelaxation As Boolean, ByRef CEBFIPClass As Integer, ByRef UseSeries As Integer, ByRef NumberSeriesTerms As Integer, Optional Temp As Double = 0) As Integer Implements cPropMaterialTD.GetTendonCEBFIP90
        Return ObjInner.GetTendonCEBFIP90(Name, ConsiderSteelRelaxation, CEBFIPClass, UseSeries, NumberSeriesTerms, Temp)
    End Function
    ''' <summary>
    ''' Setter mirror of GetConcreteCEBFIP90 with every value ByVal, so the caller's variables are
    ''' left untouched.
    ''' </summary>
    Private Function SetConcreteCEBFIP90(Name As String, ConsiderConcreteAge As Boolean, ConsiderConcreteCreep As Boolean, ConsiderConcreteShrinkage As Boolean, CEBFIPsCoefficient As Double, RelativeHumidity As Double, NotionalSize As Double, ShrinkageCoefficient As Double, ShrinkageStartAge As Double, UseSeries As Integer, NumberSeriesTerms As Integer, Optional Temp As Double = 0) As Integer Implements cPropMaterialTD.SetConcreteCEBFIP90
        Return ObjInner.SetConcreteCEBFIP90(Name, ConsiderConcreteAge, ConsiderConcreteCreep, ConsiderConcreteShrinkage, CEBFIPsCoefficient, RelativeHumidity, NotionalSize, ShrinkageCoefficient, ShrinkageStartAge, UseSeries, NumberSeriesTerms, Temp)
    End Function
    Private Function SetTendonCEBFIP90(Name As String, ConsiderSteelRelaxation As Boolean, CEBFIPClass As Integer, UseSeries As Integer, NumberSeriesTerms As Integer, Optional Temp As Double = 0) As Integer Implements cPropMaterialTD.SetTendonCEBFIP90
        Return ObjInner.SetTendonCEBFIP90(Name, ConsiderSteelRelaxation, CEBFIPClass, UseSeries, NumberSeriesTerms, Temp)
    End Function
    ''' <summary>
    ''' The three scale factors are ByRef outputs read back from one inner call, and Temp defaults
    ''' to 0.
    ''' </summary>
    Private Function GetConcreteScaleFactors(Name As String, ByRef ScaleFactorAge As Double, ByRef ScaleFactorCreep As Double, ByRef ScaleFactorShrinkage As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterialTD.GetConcreteScaleFactors
        Return ObjInner.GetConcreteScaleFactors(Name, ScaleFactorAge, ScaleFactorCreep, ScaleFactorShrinkage, Temp)
    End Function
    Private Function SetConcreteScaleFactors(Name As String, ScaleFactorAge As Double, ScaleFactorCreep As Double, ScaleFactorShrinkage As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterialTD.SetConcreteScaleFactors
        Return ObjInner.SetConcreteScaleFactors(Name, ScaleFactorAge, ScaleFactorCreep, ScaleFactorShrinkage, Temp)
    End Function
    ''' <summary>
    ''' A single ByRef output, ScaleFactorRelaxation, is read back.
    ''' </summary>
    Private Function GetTendonScaleFactors(Name As String, ByRef ScaleFactorRelaxation As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterialTD.GetTendonScaleFactors
        Return ObjInner.GetTendonScaleFactors(Name, ScaleFactorRelaxation, Temp)
    End Function
    ''' <summary>
    ''' ByVal counterpart of GetTendonScaleFactors.
    ''' </summary>
    Private Function SetTendonScaleFactors(Name As String, ScaleFactorRelaxation As Double, Optional Temp As Double = 0) As Integer Implements cPropMaterialTD.SetTendonScaleFactors
        Return ObjInner.SetTendonScaleFactors(Name, ScaleFactorRelaxation, Temp)
    End Function
#End Region

End Class
