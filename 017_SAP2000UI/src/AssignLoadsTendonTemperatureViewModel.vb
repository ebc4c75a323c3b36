' Drives a dialog that assigns temperature loads to the selected tendon objects, using the
' temperature and multiplier fields held by AssignLoadsTemperatureBaseViewModel. At construction
' it restores the temperature type, pattern names and apply option from shared saved fields. It
' then fills the load pattern and joint pattern name lists, creates the view, and subscribes to
' pattern change events. The saved temperature and multiplier are not assigned here; the base
' class reads them through the GetSaved overrides. On apply, DoApplyCallBack stores every field in
' the shared state, converts both pattern names to indexes, and sends the saved values to the
' assign callback.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports System.Windows.Controls
Imports System.Windows.Markup

Namespace SAP2000UI
Public Class AssignLoadsTendonTemperatureViewModel
    Inherits AssignLoadsTemperatureBaseViewModel

    'saved state
    Private Shared SavedTemperatureType As eTemperatureType = eTemperatureType.ByElement
    Private Shared SavedTemperature As Double = 0.0
    Private Shared SavedMultiplier As Double = 0.0
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedJointPatternName As String = ""
    Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace

    'public interface

    Public Sub New()
        MyBase.New(eViewAction.NotSpecified)
        DoNewActions()
    End Sub

    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Restoring the names must come before the list updates, because each update call receives the
    ''' restored selection.
    ''' </summary>
    Private Sub DoNewActions()

        'initialize to saved values
        Me._TemperatureType = SavedTemperatureType
        Me._SelectedLoadPatternName = SavedSelectedLoadPatternName
        Me._SelectedJointPatternName = SavedSelectedJointPatternName
        Me._ApplyOption = SavedApplyOption

        UpdateLoadPatternNameList(Me._SelectedLoadPatternName)
        UpdateJointPatternNameList(Me._SelectedJointPatternName)

        ' The view is created only after the name lists are filled.
        Me.CreateView(ViewEnum.AssignLoadsTendonTemperature, Nothing)

        'attach events
        AddHandler Events.LoadPatternsChanged, AddressOf Me.LoadPatternsChanged
        ' Links this instance's handlers to the shared LoadPatternsChanged and
        ' JointPatternsChanged events.
        AddHandler Events.JointPatternsChanged, AddressOf Me.JointPatternsChanged

    End Sub

    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(Sub()
                                                 Apply()
                                             End Sub)
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignTendonTemperatureLoads"
        End Get
    End Property

#Region "Form Labels"

    Public ReadOnly Property txtAssignTendonTemperatureLoads() As String
        Get
            Return GetTranslation("Assign Tendon Temperature Loads")
        End Get
    End Property

    Public ReadOnly Property txtReplacestendontemperatureloadsthatareassignedtothespecifiedloadpattern() As String
        Get
            Return GetTranslation("Replaces tendon temperature loads that are assigned to the specified load pattern")
        End Get
    End Property

    Public ReadOnly Property txtDeletestendontemperatureloadsthatareassignedtothespecifiedloadpattern() As String
        Get
            Return GetTranslation("Deletes tendon temperature loads that are assigned to the specified load pattern")
        End Get
    End Property

#End Region

#Region "View Model Abstract Members"

    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.TFTemperature
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.TFTemperature
        End Get
    End Property

    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedTendonObjects
    End Function

    ''' <summary>
    ''' Adds nothing to the base reset.
    ''' </summary>
    Protected Overrides Sub ResetFormToDefaultValues()
        MyBase.ResetFormToDefaultValues()
    End Sub

    Protected Overrides Sub SaveSharedData()
        ' Copies every editable field, including the base class's temperature and multiplier
        ' values.
        SavedTemperatureType = _TemperatureType
        SavedTemperature = _Temperature.Value
        SavedMultiplier = _Multiplier.Value
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedJointPatternName = _SelectedJointPatternName
        SavedApplyOption = _ApplyOption
    End Sub

    ''' <summary>
    ''' Writes the name to both the property and the shared saved field, so later instances restore
    ''' it even if Apply is never run.
    ''' </summary>
    Public Sub SetSelectedName(inValue As String)

        Me.SelectedLoadPatternName = inValue
        SavedSelectedLoadPatternName = inValue

        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTendonTemperatureViewModel, String)(Function(obj As AssignLoadsTendonTemperatureViewModel) obj.SelectedLoadPatternName))

    End Sub


    Protected Overrides Sub UpdateApply()
        Me.ApplyCommand.RaiseCanExecuteChanged()
        ' The getter returns a new command each time, so this notification makes the view rebind
        ' and re-query CanExecute.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsTendonTemperatureViewModel, AssignCommandDelegate)(Function(obj As AssignLoadsTendonTemperatureViewModel) obj.ApplyCommand))
    End Sub

    Protected Overrides Sub DoApplyCallBack()

        ' Must run first, because the lines below read only the Saved fields; calling it later
        ' would send the values from the previous apply.
        SaveSharedData()

        ' GetIndex turns a pattern name into its index, using a category string and the current
        ' number of load patterns or joint patterns.
        Dim loadPatIndex As Integer = CallBackDefinitions.GetIndex.Invoke("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
        Dim patIndex As Integer = CallBackDefinitions.GetIndex.Invoke("Pattern", SAPData.NumberPatterns, SavedSelectedJointPatternName)

        ' The temperature type enum is passed as an Integer, while the apply option is passed as
        ' the enum itself.
        CallBackDefinitions.AssignLoadsTendonTemperature.Invoke(loadPatIndex, CInt(SavedTemperatureType), SavedTemperature, patIndex, SavedMultiplier, SavedApplyOption)

    End Sub

    ''' <summary>
    ''' These getters give the base class the shared saved values that belong to this dialog type.
    ''' </summary>
    Protected Overrides Function GetSavedTemperature() As Double
        Return SavedTemperature
    End Function

    Protected Overrides Function GetSavedMultiplier() As Double
        Return SavedMultiplier
    End Function

    Protected Overrides Function GetSavedSelectedLoadPatternName() As String
        Return SavedSelectedLoadPatternName
    End Function

    Protected Overrides Function GetSavedSelectedJointPatternName() As String
        Return SavedSelectedJointPatternName
    End Function

    Public Class AssignCommandDelegate
        Inherits DelegateCommand

        Public Sub New(action As Action)
            MyBase.New(action)

        End Sub
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' Enabled only while the model is unlocked and at least one tendon object is selected;
            ' the check reads shared state only.
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedTendonObjects > 0
        End Function

    End Class

#End Region

End Class
End Namespace
