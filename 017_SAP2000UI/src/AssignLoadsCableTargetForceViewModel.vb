' Backs the form that assigns cable target force loads to selected cable objects, building on the
' target force base view model. Among the force values, only the axial force and its relative
' location are kept in shared fields; every other force and location getter returns 0. The
' constructor restores the shared choices, rebuilds the load pattern list, creates the view and
' subscribes to load pattern changes. DoApplyCallBack saves the form into the shared fields,
' builds a load record from them and passes it with the apply option to the callback.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignLoadsCableTargetForceViewModel
    Inherits AssignLoadsTargetForceBaseViewModel

#Region "Members"
    ''' <summary>
    ''' Shared so the next opening starts from the last applied values. The defaults are axial
    ''' included, force 0 and relative location 0.5.
    ''' </summary>
    Private Shared SavedIncludeAxial As Boolean = True
    Private Shared SavedAxial As Double = 0
    Private Shared SavedAxialRelLoc As Double = 0.5
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace
#End Region

    Public Sub New()
        MyBase.New(eViewAction.Undefined)
        DoNewActions()
    End Sub
    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub
    ''' <summary>
    ''' Restores the include flag, pattern name and apply option directly; the axial values are
    ''' exposed to the base through GetSavedAxial and GetSavedAxialRelLoc.
    ''' </summary>
    Private Sub DoNewActions()
        _IncludeAxial = SavedIncludeAxial
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _ApplyOption = SavedApplyOption

        UpdateLoadPatternNameList(_SelectedLoadPatternName)

        Me.CreateView(ViewEnum.AssignLoadsCableTargetForce, Nothing)
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
    End Sub

#Region "Commands"
    ''' <summary>
    ''' A new delegate is built on every read; its CanExecute checks the cable selection, not the
    ''' area selection.
    ''' </summary>
    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(Sub() Apply())
        End Get
    End Property
#End Region

#Region "Translate Properties"
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignCableTargetForceLoads"
        End Get
    End Property
    Public ReadOnly Property txtAssignCableTargetForceLoads() As String
        Get
            Return GetTranslation("Assign Cable Target Force Loads")
        End Get
    End Property
    Public ReadOnly Property txtReplacescabletargetforceloadsthatareassignedtothespecifiedloadpattern() As String
        Get
            Return GetTranslation("Replaces cable target force loads that are assigned to the specified load pattern")
        End Get
    End Property
    Public ReadOnly Property txtDeletescabletargetforceloadsthatareassignedtothespecifiedloadpattern() As String
        Get
            Return GetTranslation("Deletes cable target force loads that are assigned to the specified load pattern")
        End Get
    End Property
#End Region

#Region "Help Topics"
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.Form_AssignLoadCableTargetForce
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.Form_AssignLoadCableTargetForce
        End Get
    End Property
#End Region

#Region "Private Overrides"
    ''' <summary>
    ''' Counts selected cable objects, the same count AssignCommandDelegate checks.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedCableObjects
    End Function

    Protected Overrides Sub ResetFormToDefaultValues()
        MyBase.ResetFormToDefaultValues()
    End Sub
#End Region

#Region "Handle Apply, Save and Validation"
    Protected Overrides Sub SaveSharedData()
        SavedIncludeAxial = _IncludeAxial
        SavedAxial = _Axial.Value
        SavedAxialRelLoc = _AxialRelLoc.Value
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedApplyOption = _ApplyOption
    End Sub
    ''' <summary>
    ''' Writes both the instance and the shared pattern name, so the choice persists into the next
    ''' opening.
    ''' </summary>
    Public Sub SetSelectedName(ByVal inValue As String)
        SelectedLoadPatternName = inValue
        SavedSelectedLoadPatternName = inValue
        ' Update  form. This leaves the current radio button selection alone
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsCableTargetForceViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
    End Sub
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        MyBase.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsCableTargetForceViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub
    ''' <summary>
    ''' Saves first, so the record is built from the shared copies. The pattern name becomes an
    ''' index through GetIndex, and the include flag, force and relative location go into element 1
    ''' of the dof, F and RD arrays.
    ''' </summary>
    Protected Overrides Sub DoApplyCallBack()
        SaveSharedData()
        Dim loadPattern As Integer = callbackdefinitions.GetIndex.Invoke("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
        Dim loadsTYTFLoad As CSIMDIForm.SAP2000Form.TYTFLoad
        loadsTYTFLoad = New CSIMDIForm.SAP2000Form.TYTFLoad
        loadsTYTFLoad.Initialize()
        loadsTYTFLoad.lc = loadPattern
        loadsTYTFLoad.dof(1) = SavedIncludeAxial
        loadsTYTFLoad.F(1) = SavedAxial
        loadsTYTFLoad.RD(1) = SavedAxialRelLoc
        callbackdefinitions.AssignLoadsCableTargetForce.Invoke(loadsTYTFLoad, SavedApplyOption)
    End Sub

    ' These functions are used by the AssignLoadsTargetForceBaseViewModel base class
    Protected Overrides Function GetSavedAxial() As Double
        Return SavedAxial
    End Function
    ''' <summary>
    ''' The cable form has no shear, torsion or moment input, so these getters and their location
    ''' getters return 0 to the base class.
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
    Protected Overrides Function GetSavedAxialRelLoc() As Double
        Return SavedAxialRelLoc
    End Function
    Protected Overrides Function GetSavedShear22RelLoc() As Double
        Return 0
    End Function
    Protected Overrides Function GetSavedShear33RelLoc() As Double
        Return 0
    End Function
    Protected Overrides Function GetSavedTorsionRelLoc() As Double
        Return 0
    End Function
    Protected Overrides Function GetSavedMoment22RelLoc() As Double
        Return 0
    End Function
    Protected Overrides Function GetSavedMoment33RelLoc() As Double
        Return 0
    End Function
    Protected Overrides Function GetSavedSelectedLoadPatternName() As String
        Return SavedSelectedLoadPatternName
    End Function

#End Region
    ''' <summary>
    ''' Same pattern as the area form's delegate, but enabled only while the model is unlocked and
    ''' at least one cable object is selected.
    ''' </summary>
    Public Class AssignCommandDelegate
        Inherits ViewModelBase.DelegateCommand

        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return ViewModelBase.ModelIsUnlockedShared AndAlso SAPData.NumberSelectedCableObjects > 0
        End Function
    End Class
End Class
End Namespace
