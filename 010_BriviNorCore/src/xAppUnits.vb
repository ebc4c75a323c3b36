''' <summary>
''' The program-wide units and model that the templates read through xApp; they are kept by
''' NAUtil's xApp and the core library's xApplication.
''' </summary>
Partial Public Class xApp

    Public Shared ReadOnly Property WorkUnits As ZENLELIX.NAUtil.Common.cWorkUnitsZENLELIX
        Get
            Return ZENLELIX.NAUtil.Common.xApp.WorkUnits
        End Get
    End Property

    Public Shared Function UnitLabel(ByVal inItemType As ZENLELIX.ZenvoTia.cDisplayUnit.eType) As String
        Return ZENLELIX.NAUtil.Common.xApp.UnitLabel(inItemType)
    End Function

    Public Shared ReadOnly Property ObjectModel As ZENLELIX.ZenvoTia.cModel
        Get
            Return ZENLELIX.ZenvoTia.xApplication.ObjectModel
        End Get
    End Property

End Class
