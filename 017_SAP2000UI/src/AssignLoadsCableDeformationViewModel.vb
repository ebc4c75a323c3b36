' View model for the dialog that assigns an axial deformation load to the selected cable objects.
' DoNewActions restores the include flag, pattern name and apply option from Shared fields, fills
' the pattern list, creates the view and subscribes to load-pattern changes only. On apply, the
' dialog's values are saved to the Shared fields and copied into a TYDefLoad record, which is
' passed to the callback. A nested command class enables Apply only when the model is unlocked and
' at least one cable object is selected.
Option Explicit On
Option Strict On

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.ZenvoTia.cReflectionHelper
Imports ZENLELIX.ZenvoTia.cEnumTypeConverter
Imports ZENLELIX.Core.UI ' for DelegateCommand


Namespace SAP2000UI

    Public Class AssignLoadsCableDeformationViewModel
        Inherits AssignLoadsDeformationBaseViewModel

        'Shared struct to hold last assigned values
        Private Shared SavedIncludeAxial As Boolean = True
        ''' <summary>
        ''' DoNewActions does not copy this into an instance field; the base class gets it through
        ''' GetSavedAxial.
        ''' </summary>
        Private Shared SavedAxial As Double = 0
        Private Shared SavedSelectedLoadPatternName As String = ""
        Private Shared SavedApplyOption As ViewModelBaseAssign.eApplyOption = ViewModelBaseAssign.eApplyOption.Replace

        Public Sub New()
            MyBase.New(eViewAction.NotSpecified) 'Pass in a dummy setting.

            DoNewActions()
        End Sub

        Public Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)

            DoNewActions()
        End Sub

        ''' <summary>
        ''' Only the load-pattern list is filled here. No coordinate-system or direction state is
        ''' used, so only the LoadPatternsChanged event is subscribed.
        ''' </summary>
        Private Sub DoNewActions()

            'get settings here
            _IncludeAxial = SavedIncludeAxial
            _SelectedLoadPatternName = SavedSelectedLoadPatternName
            _ApplyOption = SavedApplyOption

            'Basic setup items
            'On a change of patterns, set the name for the combo-box.
            UpdateLoadPatternNameList(_SelectedLoadPatternName)

            CreateView(ViewEnum.AssignLoadsCableDeformation, Nothing)
            AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        End Sub

        Public ReadOnly Property ApplyCommand As AssignCommandDelegate
            Get
                Return New AssignCommandDelegate(AddressOf Apply)
            End Get
        End Property

        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "AssignCableDeformationLoads"
            End Get
        End Property

#Region "Translateable values"

        Public ReadOnly Property txtAssignCableDeformationLoads As String
            Get
                Return GetTranslation("Assign Cable Deformation Loads")
            End Get
        End Property

        Public ReadOnly Property txtReplacescabledeformationloadsthatareassignedtothespecifiedloadpattern As String
            Get
                Return GetTranslation("Replaces cable deformation loads that are assigned to the specified load pattern")
            End Get
        End Property

        Public ReadOnly Property txtDeletescabledeformationloadsthatareassignedtothespecifiedloadpattern As String
            Get
                Return GetTranslation("Deletes cable deformation loads that are assigned to the specified load pattern")
            End Get
        End Property

#End Region

#Region "Help Topic"

        Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.saphelp_assignimpl_loadi_deformation_cable
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.csibridgehelp_assign_load_deformation_cable
            End Get
        End Property

#End Region

#Region "Number of selected object"

        ''' <summary>
        ''' Counts cable objects rather than another object kind, matching the check in the nested
        ''' command's CanExecute.
        ''' </summary>
        Protected Overrides Function NumberSelectedObjects() As Integer
            Return SAPData.NumberSelectedCableObjects
        End Function

#End Region

        Protected Overrides Sub ResetFormToDefaultValues()
            ' Adds nothing to the base reset; the axial Shared values are left as they are.
            MyBase.ResetFormToDefaultValues()
        End Sub


        Protected Overrides Sub SaveSharedData()
            SavedIncludeAxial = _IncludeAxial
            ' Called at the start of DoApplyCallBack, whose record is filled only from these
            ' Shared values.
            SavedAxial = _Axial.Value
            SavedSelectedLoadPatternName = _SelectedLoadPatternName
            SavedApplyOption = _ApplyOption

        End Sub

        Public Sub SetSelectedName(ByVal inValue As String)
            SelectedLoadPatternName = inValue
            SavedSelectedLoadPatternName = inValue
            OnPropertyChanged(GetPropertyName(Of AssignLoadsCableDeformationViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
        End Sub

        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(GetPropertyName(Of AssignLoadsCableDeformationViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub

        Protected Overrides Sub DoApplyCallBack()
            SaveSharedData()

            Dim inLoadPatternIndex As Integer = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)

            ' Initialize is called before any slot is set, so every entry other than lc and index
            ' 1 keeps whatever Initialize gives it.
            Dim DefLoad As New CSIMDIForm.SAP2000Form.TYDefLoad

            DefLoad.Initialize()
            DefLoad.lc = inLoadPatternIndex
            ' Only index 1 is set: its flag comes from SavedIncludeAxial and its value from
            ' SavedAxial.
            DefLoad.dof(1) = SavedIncludeAxial
            DefLoad.d(1) = SavedAxial

            ' The whole record is sent together with the saved apply option.
            CallBackDefinitions.AssignLoadsCableDeformation(DefLoad, SavedApplyOption)
        End Sub

#Region "Get Shared Methods"

        Protected Overrides Function GetSavedAxial() As Double
            Return SavedAxial
        End Function

        ''' <summary>
        ''' This and the following overrides return 0 because this class stores no shear, torsion or
        ''' moment deformation.
        ''' </summary>
        Protected Overrides Function GetSavedShear22() As Double
            Return 0
        End Function

        Protected Overrides Function GetSavedShear33() As Double
            Return 0
        End Function

        Protected Overrides Function GetSavedTorsion() As Double
            Return 0
        End Function

        Protected Overrides Function GetSavedMoment22() As Double
            Return 0
        End Function

        Protected Overrides Function GetSavedMoment33() As Double
            Return 0
        End Function

        Protected Overrides Function GetSavedSelectedLoadPatternName() As String
            Return SavedSelectedLoadPatternName
        End Function

#End Region

        ''' <summary>
        ''' Shadows the base AssignCommandDelegate, so ApplyCommand here uses this class and its
        ''' cable-specific CanExecute.
        ''' </summary>
        Public Shadows Class AssignCommandDelegate
            Inherits ViewModelBase.DelegateCommand
            Public Sub New(ByVal action As System.Action)
                MyBase.New(action)
            End Sub

            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
                ' 1. The model is unlocked
                ' 2. At least one cable object is selected
                Return (ModelIsUnlockedShared AndAlso SAPData.NumberSelectedCableObjects > 0)
            End Function
        End Class

    End Class

End Namespace
