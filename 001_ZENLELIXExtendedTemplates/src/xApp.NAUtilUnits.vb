Imports NAUtilApp = ZENLELIX.NAUtil.Common.xApp

''' <summary>
''' The template library's application helpers also answer for the units of NAUtil's application
''' (the classes of this library call both through the one name xApp).
''' </summary>
Partial Public Class xApp

    Public Shared ReadOnly Property WorkUnits As ZENLELIX.NAUtil.Common.cWorkUnitsZENLELIX
        Get
            Return NAUtilApp.WorkUnits
        End Get
    End Property

    Public Shared Sub InitializeApplication(ByVal inDBUnits As cUnits)
        NAUtilApp.InitializeApplication(inDBUnits)
    End Sub

    Public Shared Function GetLengthFactor() As Double
        Return NAUtilApp.GetLengthFactor()
    End Function

    Public Shared Function GetForceFactor() As Double
        Return NAUtilApp.GetForceFactor()
    End Function

    Public Shared Function GetForceLengthFactor() As Double
        Return NAUtilApp.GetForceLengthFactor()
    End Function
End Class
