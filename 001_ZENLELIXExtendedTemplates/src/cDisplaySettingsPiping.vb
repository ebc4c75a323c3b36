Namespace Global.ZENLELIX.CSINABase32
    ''' <summary>
    ''' The display settings of the template views (piping and bridge): the bridge display settings
    ''' (view setting, object colours) under the name the template forms use.
    ''' </summary>
    Public Class cDisplaySettingsPiping
        Inherits BriviNor.Core.DisplaySettings
    End Class
End Namespace
