Imports ZENLELIX.Core.UI

Namespace SAP2000UI
Partial Public Class AssignAreaMassViewModel

    ''' <summary>
    ''' This is true for every apply option except Delete and is raised from the ApplyOption setter.
    ''' </summary>
    Public ReadOnly Property DeleteOptionNotSelected() As Boolean
        Get
            ' Reads the ApplyOption property rather than a backing field, so any logic in that
            ' getter takes part. Any value other than Delete gives True.
            Return (Not ApplyOption = eApplyOption.Delete)
        End Get
    End Property

    ''' <summary>
    ''' This key differs from the local axes screen's key.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignAreaMass"
        End Get
    End Property
    ''' <summary>
    ''' Captions sent to GetTranslation on each read; the last three label the add, replace and
    ''' delete apply choices.
    ''' </summary>
    Public ReadOnly Property txtAssignAreaMass() As String
        Get
            Return GetTranslation("Assign Area Mass")
        End Get
    End Property
    Public ReadOnly Property txtMass() As String
        Get
            Return GetTranslation("Mass")
        End Get
    End Property
    Public ReadOnly Property txtMassperUnitArea() As String
        Get
            Return GetTranslation("Mass per Unit Area")
        End Get
    End Property
    Public ReadOnly Property txtAddtoExistingMasses() As String
        Get
            Return GetTranslation("Add to Existing Masses")
        End Get
    End Property
    Public ReadOnly Property txtReplaceExistingMasses() As String
        Get
            Return GetTranslation("Replace Existing Masses")
        End Get
    End Property
    Public ReadOnly Property txtDeleteExistingMasses() As String
        Get
            Return GetTranslation("Delete Existing Masses")
        End Get
    End Property

    ''' <summary>
    ''' Both help overrides return the AssignAreaMass member whatever apply option is chosen.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.AssignAreaMass
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.AssignAreaMass
        End Get
    End Property

End Class
End Namespace
