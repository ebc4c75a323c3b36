Imports ZENLELIX.ZenvoTia

Namespace Common
Friend Class cProgramControlTools
    Inherits cProgramControl

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Replaces every loaded object model with one fresh model. The model is initialized and given
    ''' its display units before the old models are cleared, and the current index is set from the
    ''' position that Add returns.
    ''' </summary>
    Public Overrides Sub SetNewObjectModel()
        Dim inModel As cObjectModel

        inModel = New cObjectModel(False)
        inModel.Initialize()
        inModel.Alive = True
        inModel.CurrentDisplayUnitSet.InitializeDisplayUnitSet()

        xApplication.ObjectModels.Clear()
        xApplication.CurrentObjectModelIndex = xApplication.ObjectModels.Add(inModel)

    End Sub
    ''' <summary>
    ''' Same sequence, with the database units passed to the new model's constructor.
    ''' </summary>
    Public Overrides Sub SetNewObjectModel(ByVal desiredDatabaseUnits As ZENLELIX.ZenvoTia.cUnits)
        Dim inModel As cObjectModel

        inModel = New cObjectModel(False, desiredDatabaseUnits)
        inModel.Initialize()
        inModel.Alive = True
        inModel.CurrentDisplayUnitSet.InitializeDisplayUnitSet()

        xApplication.ObjectModels.Clear()
        xApplication.CurrentObjectModelIndex = xApplication.ObjectModels.Add(inModel)

    End Sub
End Class
End Namespace
