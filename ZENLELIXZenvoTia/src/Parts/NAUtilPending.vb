' Temporary, until the NAUtil part (015) lands on main with its own ZENLELIX.ZenvoTia members:
' the cModelBase and cException members that 015's classes use, so 015 builds on the core library here.
Partial Public MustInherit Class cModelBase
    ''' <summary>Set by a derived class that needs its model-dependent items set up again.</summary>
    Protected ForceInitializeModelDependentItems As Boolean

    Public Sub New()
    End Sub

    ''' <summary>DoInitialize: run Initialize (the derived class's default values) now.</summary>
    Public Sub New(ByVal DoInitialize As Boolean)
        If DoInitialize Then Initialize()
    End Sub

    ''' <summary>Sets the default values; derived classes set theirs and call the base.</summary>
    Protected Overridable Sub Initialize()
        InitializeModelDependentItems()
    End Sub

    ''' <summary>Sets up the items that depend on the model (units, lists); the base has none.</summary>
    Protected Overridable Sub InitializeModelDependentItems()
    End Sub

    ''' <summary>Checks this object's values; the base has none to check.</summary>
    Public Overridable Sub CheckSelf()
    End Sub

    ''' <summary>Sets up the containers (lists) this object owns; the base owns none.</summary>
    Protected Sub SetContainers()
    End Sub

    ''' <summary>Brings model-dependent items up to date after a change.</summary>
    Protected Sub CommonToUpdate()
        If ForceInitializeModelDependentItems Then InitializeModelDependentItems()
    End Sub
End Class
