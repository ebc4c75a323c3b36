''' <summary>
''' What a program (or tool) does at its start: it makes a new object model and registers it in
''' xApplication.ObjectModels.
''' </summary>
Partial Public MustInherit Class cProgramControl

    ''' <summary>Makes a new object model in the default database units.</summary>
    Public MustOverride Sub SetNewObjectModel()

    ''' <summary>Makes a new object model in the given database units.</summary>
    Public MustOverride Sub SetNewObjectModel(ByVal desiredDatabaseUnits As cUnits)
End Class

''' <summary>Base of the items the programs put in their list boxes.</summary>
Partial Public Class ZenleLixListBoxItem
End Class
