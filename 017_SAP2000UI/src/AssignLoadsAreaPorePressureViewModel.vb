' Backs the form that assigns pore pressure loads to the selected area objects. The pressure type,
' pressure, multiplier, load pattern, joint pattern and apply option of the last apply are kept in
' shared fields, so each new form starts from them. DoNewActions restores the type, the two names
' and the apply option into the form fields, refreshes the name lists and only then creates the
' view. On apply the form is first copied into the shared fields. The names are then resolved to
' table indices and passed with the values to the assign callback.
Imports ZENLELIX.Core.UI
Imports System.Windows
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia.cReflectionHelper

Namespace SAP2000UI
Public Class AssignLoadsAreaPorePressureViewModel
    Inherits AssignLoadsPressureBaseViewModel

#Region "Constructors"
    Public Sub New()
        MyBase.New()
        DoNewActions()
    End Sub
    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub
#End Region

#Region " Private variables "
    ''' <summary>
    ''' These are private to this class and shared by all its instances. Until the first apply, the
    ''' pressure type is ByElement, the apply option is Replace and both numbers are 0.
    ''' </summary>
    Private Shared SavedPressureType As ePressureType = ePressureType.ByElement
    Private Shared SavedPressure As Double = 0
    Private Shared SavedMultiplier As Double = 0
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedJointPatternName As String = ""
    Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace
#End Region 'Private variables

#Region " Private Methods"
    Private Sub DoNewActions()
        ' Pressure and multiplier are not copied here; they are exposed to the base class through
        ' GetSavedPressure and GetSavedMultiplier.
        _PressureType = SavedPressureType
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedJointPatternName = SavedSelectedJointPatternName
        _ApplyOption = SavedApplyOption
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
        ' Each list gets its saved name so it can keep that entry selected after rebuilding.
        UpdateJointPatternNameList(_SelectedJointPatternName)
        CreateView(ViewEnum.AssignLoadsAreaPorePressure)
        ' These handlers rebuild the lists when load patterns or joint patterns change elsewhere.
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.JointPatternsChanged, AddressOf JointPatternsChanged
    End Sub
#End Region 'Private Methods

#Region "Commands"
    Class AssignCommandDelegate
        Inherits DelegateCommand
        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            ' Apply needs an unlocked model and at least one selected area object. The pressure
            ' values and pattern names are not checked here.
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedAreaObjects > 0
        End Function
    End Class
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(Sub() Apply())
        End Get
    End Property
#End Region 'Commands

#Region " Translate "

    Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignAreaPorePressureLoads"
        End Get
    End Property

    Public ReadOnly Property txtAssignAreaPorePressureLoads As String
        Get
            Return GetTranslation("Assign Area Pore Pressure Loads")
        End Get
    End Property

    Public ReadOnly Property txtReplacesareaporepressureloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Replaces area pore pressure loads that are assigned to the specified load pattern")
        End Get
    End Property
    Public ReadOnly Property txtDeletesareaporepressureloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Deletes area pore pressure loads that are assigned to the specified load pattern")
        End Get
    End Property

#End Region 'Translate

#Region " Help Topics "
    Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.htstdASSIGNAREALOAD_PP
        End Get
    End Property

    Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.hlpAssignLoadArea_PP
        End Get
    End Property

#End Region 'Help topics

#Region "Overridden Methods"
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedAreaObjects
    End Function
    ''' <summary>
    ''' Defers wholly to the base reset, and no shared field of this class is touched here.
    ''' </summary>
    Protected Overrides Sub ResetFormToDefaultValues()
        MyBase.ResetFormToDefaultValues()
    End Sub
    Protected Overrides Sub SaveSharedData()
        SavedPressureType = _PressureType
        SavedPressure = _Pressure.Value
        SavedMultiplier = _Multiplier.Value
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedJointPatternName = _SelectedJointPatternName
        SavedApplyOption = _ApplyOption
    End Sub
    ''' <summary>
    ''' Updating the shared name as well lets a later form open on this load pattern even without an
    ''' apply.
    ''' </summary>
    Public Sub SetSelectedName(inValue As String)
        SelectedLoadPatternName = inValue
        SavedSelectedLoadPatternName = inValue
        OnPropertyChanged(GetPropertyName(Of AssignLoadsAreaPorePressureViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
    End Sub
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(GetPropertyName(Of AssignLoadsAreaPorePressureViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub
    Protected Overrides Sub DoApplyCallBack()
        ' This runs first because the lookups and the callback read the shared fields. Without it
        ' they would use the values from the previous apply.
        SaveSharedData()
        Dim lpatIndex As Integer = CallBackDefinitions.GetIndex.Invoke("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
        ' Joint pattern names are looked up in the Pattern table across NumberPatterns entries.
        Dim patIndex As Integer = CallBackDefinitions.GetIndex.Invoke("Pattern", SAPData.NumberPatterns, SavedSelectedJointPatternName)
        ' The pressure type goes to the callback as the integer value of its enum member.
        CallBackDefinitions.AssignLoadsAreaPorePressure.Invoke(lpatIndex, patIndex, CInt(SavedPressureType), SavedPressure, SavedMultiplier, SavedApplyOption)
    End Sub

    ''' <summary>
    ''' These getters expose the shared values to the base class. Pressure type has no getter and is
    ''' restored directly in DoNewActions.
    ''' </summary>
    Protected Overrides Function GetSavedPressure() As Double
        Return SavedPressure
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
#End Region 'Overridden Methods

End Class

End Namespace
