' Drives the dialog that assigns strain loads to the selected tendon objects, following the same
' pattern as the tendon gravity dialog but with a strain type, a strain value and a joint pattern
' instead of a coordinate system and multipliers. The constructors restore the strain type, load
' pattern, joint pattern and apply option from Private Shared fields, rebuild the two name lists,
' create the view and listen for load pattern and joint pattern changes. Apply is enabled only
' when the model is unlocked and tendons are selected. On apply the form values are saved first,
' then the pattern names are resolved to indices and sent to the tendon strain callback with a
' fixed element position of 1.
Option Strict On
Option Explicit On 
Option Infer On

Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignLoadsTendonStrainViewModel
    Inherits AssignLoadsStrainBaseViewModel

    Public Sub New()
        MyBase.New(eViewAction.NoViewAction)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Only these four values are restored here; the strain value reaches the base class through
    ''' GetSavedStrain.
    ''' </summary>
    Private Sub DoNewActions()
        _StrainType = SavedStrainType
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedJointPatternName = SavedSelectedJointPatternName
        _ApplyOption = SavedApplyOption

        ' Each list is rebuilt around its saved name so the earlier selection stays selected.
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
        UpdateJointPatternNameList(_SelectedJointPatternName)


        CreateView(ViewEnum.AssignLoadsTendonStrain, Nothing)

        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.JointPatternsChanged, AddressOf JointPatternsChanged

    End Sub

    ''' <summary>
    ''' A new command on every read, so re-reading the property yields an up-to-date enabled state.
    ''' </summary>
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(Sub() Apply(False))
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignTendonStrainLoads"
        End Get
    End Property

    Public ReadOnly Property txtAssignTendonStrainLoads As String
        Get
            Return GetTranslation("Assign Tendon Strain Loads")
        End Get
    End Property

    Public ReadOnly Property txtReplacestendonstrainloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Replaces tendon strain loads that are assigned to the specified load pattern")
        End Get
    End Property

    Public ReadOnly Property txtDeletestendonstrainloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Deletes tendon strain loads that are assigned to the specified load pattern")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.IAssign_AssignLoads_TendonStrain
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.IAssign_AssignLoads_TendonStrain
        End Get
    End Property

    Protected Overrides Function NumberSelectedObjects() As Integer

        Return SAPData.NumberSelectedTendonObjects

    End Function

#Region "New"
    ''' <summary>
    ''' Adds nothing to the base reset; the tendon strain form uses the base defaults as they are.
    ''' </summary>
    Protected Overrides Sub ResetFormToDefaultValues()

        MyBase.ResetFormToDefaultValues()

    End Sub
#End Region

    ''' <summary>
    ''' Must run before the indices are looked up in DoApplyCallBack, because the lookups read the
    ''' Shared names, not the fields.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedStrainType = _StrainType
        SavedStrain = _Strain.Value
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedJointPatternName = _SelectedJointPatternName
        SavedApplyOption = _ApplyOption
    End Sub

#Region "Public calls from View"
    ''' <summary>
    ''' Stores the name in the Shared field immediately, so the choice survives even without
    ''' applying.
    ''' </summary>
    Public Sub SetSelectedName(ByVal inValue As String)

        SelectedLoadPatternName = inValue
        SavedSelectedLoadPatternName = inValue
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsTendonStrainViewModel) obj.SelectedLoadPatternName))

    End Sub
#End Region

#Region "Update Property"
    Protected Overrides Sub UpdateApply()

        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignLoadsTendonStrainViewModel) obj.ApplyCommand))

    End Sub
#End Region

#Region "CallBacks"

    Protected Overrides Sub DoApplyCallBack()

        SaveSharedData()
        Dim LoadPatternIndex As Integer = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
        ' The joint pattern is looked up under the "Pattern" kind against SAPData.NumberPatterns,
        ' separate from the load pattern lookup.
        Dim PatternIndex As Integer = CallBackDefinitions.GetIndex("Pattern", SAPData.NumberPatterns, SavedSelectedJointPatternName)
        ' The callback always receives position 1 from this dialog.
        Dim ElementPosition As Integer = 1


        CallBackDefinitions.AssignLoadsTendonStrain(LoadPatternIndex, SavedStrainType, ElementPosition, PatternIndex, SavedStrain, SavedApplyOption)

    End Sub

    Protected Overrides Function GetSavedStrain() As Double
        Return SavedStrain
    End Function

    ''' <summary>
    ''' There is no curvature input for tendons here, so the base class always receives 0.
    ''' </summary>
    Protected Overrides Function GetSavedCurvature() As Double
        Return 0
    End Function

    Protected Overrides Function GetSavedSelectedLoadPatternName() As String
        Return SavedSelectedLoadPatternName
    End Function

    Protected Overrides Function GetSavedSelectedJointPatternName() As String
        Return SavedSelectedJointPatternName
    End Function

#End Region

#Region "Delegate Commands"

    Public Class AssignCommandDelegate
        Inherits DelegateCommand
        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            ' Same rule as the gravity dialog: unlocked model and at least one selected tendon.
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedTendonObjects > 0
        End Function
    End Class
#End Region

#Region "Shared Data"
    ''' <summary>
    ''' Private to this class, so these saved values are kept apart from those of other strain
    ''' dialogs; defaults are by-element strain, zero strain, no names and Replace.
    ''' </summary>
    Private Shared SavedStrainType As eStrainType = eStrainType.ByElement
    Private Shared SavedStrain As Double = 0
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedJointPatternName As String = ""
    Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace
#End Region

    ''' <summary>
    ''' Ties description attributes to this view model by returning its type from MyType for the
    ''' base attribute class.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(AssignLoadsTendonStrainViewModel)
            End Get
        End Property

    End Class

End Class
End Namespace
