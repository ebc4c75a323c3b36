''' <summary>
''' Lets an entity query its host: GetEntityNameList fills a name count and array, optionally
''' filtered by source and type, and GetEntity fetches one entity by name.
''' </summary>
Public Interface iCallback

    Function GetEntityNameList(ByRef NumberNames As Integer, ByRef MyName As String(), Optional ByVal SourceGUID As String = "", Optional ByVal MyEntityType As eEntityType = eEntityType.SuperObjectProperty) As Integer

    Function GetEntity(ByVal Name As String, ByRef Entity As iEntityBase) As Integer

End Interface
