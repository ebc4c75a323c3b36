' Backs a dialog that assigns temperature loads to the selected area objects, either as a plain
' temperature or as a 3-3 temperature gradient, given by element or scaled by a joint pattern,
' with a replace or delete option. The chosen values are copied into Shared fields, so each new
' instance starts from the last values used in the process. The constructors restore those fields,
' fill the pattern lists, create the view and subscribe to pattern-change events. Read-only
' Boolean properties combine the area temperature type, temperature type and apply option to drive
' the view. Apply saves to the Shared fields, turns pattern names into indexes and sends the plain
' or gradient values to the assign callback.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase

Namespace SAP2000UI
''' <summary>
''' Adds the area-specific gradient inputs and the choice between plain temperature and gradient to
''' the shared temperature-load logic in the base class.
''' </summary>
Public Class AssignLoadsAreaTemperatureViewModel
    Inherits AssignLoadsTemperatureBaseViewModel

    ''' <summary>
    ''' Builds the view model without a view action; otherwise it does the same setup as the other
    ''' constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.NoUseViewAction)
        DoNewActions()
    End Sub

    Public Sub New(viewAction As ZENLELIX.Core.UI.eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Order matters here: the Shared fields are copied into the instance fields first, because the
    ''' restored pattern names are then passed to the list updates. The view is created only after
    ''' that state is in place, and the event handlers are attached last.
    ''' </summary>
    Private Sub DoNewActions()
        'folowing two little used when storing SAP2000 data
        _AreaTemperatureType = SavedAreaTemperatureType

        _TemperatureType = SavedTemperatureType

        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedJointPatternName = SavedSelectedJointPatternName

        _ApplyOption = SavedApplyOption

        ' Passes the restored names so the rebuilt lists can keep the previous selection.
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
        UpdateJointPatternNameList(_SelectedJointPatternName)

        CreateView(ViewEnum.AssignLoadsAreaTemperature, Nothing)

        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.JointPatternsChanged, AddressOf JointPatternsChanged
    End Sub

    ''' <summary>
    ''' Ties the descriptions on this class's enums to this view model type through MyType; the
    ''' cDescription attributes below resolve to this class by the VB attribute-suffix rule.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As Type
            Get
                Return GetType(AssignLoadsAreaTemperatureViewModel)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The numeric values matter, because DoApplyCallBack sends them to the assign callback through
    ''' CInt: a plain temperature goes as 1 and a gradient as 3.
    ''' </summary>
    Public Enum eAreaTemperatureType
        <cDescription("Temperature")> Temperature = 1
        <cDescription("Temperature Gradient 3-3")> TemperatureGradient33 = 3
    End Enum

    'following two little used when storing SAP2000 data
    Private _AreaTemperatureType As eAreaTemperatureType
    Private Shared SavedAreaTemperatureType As eAreaTemperatureType = eAreaTemperatureType.Temperature 'default for use when diaglog opened

    ''' <summary>
    ''' A change of type can flip all eight derived Boolean properties, so the setter raises a
    ''' notice for each of them as well as for itself.
    ''' </summary>
    Public Property AreaTemperatureType() As eAreaTemperatureType
        Get
            Return _AreaTemperatureType
        End Get
        Set(ByVal Value As eAreaTemperatureType)
            _AreaTemperatureType = Value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, eAreaTemperatureType)(Function(obj) obj.AreaTemperatureType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.AreaTemperatureTypeTemperatureSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.AreaTemperatureTypeTemperatureNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.AreaTemperatureTypeGradientSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.AreaTemperatureTypeGradientNotSelected))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementWithTemperatureSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementWithGradientSelected))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternWithTemperatureSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternWithGradientSelected))
        End Set
    End Property

    ''' <summary>
    ''' Raises notices only for the four combined properties that read _TemperatureType; the four
    ''' that depend only on the area type and apply option don't need one.
    ''' </summary>
    Protected Overrides Sub SetOtherOnPropertyChangedForTemperatureType()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementWithTemperatureSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementWithGradientSelected))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternWithTemperatureSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternWithGradientSelected))
    End Sub

    Private _TemperatureGradient As cValueDouble

    ''' <summary>
    ''' Both validation rules run on the entered text, and the unit converter handles the display
    ''' unit in the text box.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Temperature)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))> <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> Public Property TemperatureGradient() As cValueDouble
        Get
            Return _TemperatureGradient
        End Get
        Set(Value As cValueDouble)
            _TemperatureGradient = Value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, cValueDouble)(Function(obj) obj.TemperatureGradient))
        End Set
    End Property

    Private _MultiplierGradient As cValueDouble

    <UnitType(cDisplayUnit.eType.Temperature)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))> <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> Public Property MultiplierGradient() As cValueDouble
        Get
            Return _MultiplierGradient
        End Get
        Set(Value As cValueDouble)
            _MultiplierGradient = Value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, cValueDouble)(Function(obj) obj.MultiplierGradient))
        End Set
    End Property

    ''' <summary>
    ''' The command is enabled only while the model is unlocked and at least one area object is
    ''' selected; with zero selected it stays disabled.
    ''' </summary>
    Public Class AssignCommandDelegate
        Inherits DelegateCommand

        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedAreaObjects > 0
        End Function
    End Class

    ''' <summary>
    ''' Each read builds a new command that calls Apply(False).
    ''' </summary>
    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(Sub()
                                                 Apply(False)
                                             End Sub)
        End Get
    End Property

    ''' <summary>
    ''' Every one of the eight derived properties tests ApplyOption against Delete, so a change of
    ''' apply option has to notify all of them.
    ''' </summary>
    Protected Overrides Sub SetOtherOnPropertyChangedForApplyOption()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.AreaTemperatureTypeTemperatureSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.AreaTemperatureTypeTemperatureNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.AreaTemperatureTypeGradientSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.AreaTemperatureTypeGradientNotSelected))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementWithTemperatureSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementWithGradientSelected))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternWithTemperatureSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternWithGradientSelected))
    End Sub

    ''' <summary>
    ''' Example: with Temperature and Replace, this property is True and GradientSelected is False.
    ''' With Delete, both Selected properties are False and both NotSelected properties are True, so
    ''' neither input group is active.
    ''' </summary>
    Public ReadOnly Property AreaTemperatureTypeTemperatureSelected() As Boolean
        Get
            Return _AreaTemperatureType = eAreaTemperatureType.Temperature AndAlso ApplyOption <> eApplyOption.Delete
        End Get
    End Property
    Public ReadOnly Property AreaTemperatureTypeTemperatureNotSelected() As Boolean
        Get
            Return _AreaTemperatureType <> eAreaTemperatureType.Temperature OrElse ApplyOption = eApplyOption.Delete
        End Get
    End Property
    ''' <summary>
    ''' Treats any type other than Temperature as the gradient case.
    ''' </summary>
    Public ReadOnly Property AreaTemperatureTypeGradientSelected() As Boolean
        Get
            Return _AreaTemperatureType <> eAreaTemperatureType.Temperature AndAlso ApplyOption <> eApplyOption.Delete
        End Get
    End Property
    Public ReadOnly Property AreaTemperatureTypeGradientNotSelected() As Boolean
        Get
            Return _AreaTemperatureType = eAreaTemperatureType.Temperature OrElse ApplyOption = eApplyOption.Delete
        End Get
    End Property

    ''' <summary>
    ''' These four combine both selections. When ApplyOption isn't Delete, at most one of them is
    ''' True. Example: ByJointPattern with a gradient makes only
    ''' TemperatureTypeByJointPatternWithGradientSelected True.
    ''' </summary>
    Public ReadOnly Property TemperatureTypeByElementWithTemperatureSelected() As Boolean
        Get
            Return _TemperatureType = eTemperatureType.ByElement AndAlso _AreaTemperatureType = eAreaTemperatureType.Temperature AndAlso ApplyOption <> eApplyOption.Delete
        End Get
    End Property
    Public ReadOnly Property TemperatureTypeByElementWithGradientSelected() As Boolean
        Get
            Return _TemperatureType = eTemperatureType.ByElement AndAlso _AreaTemperatureType <> eAreaTemperatureType.Temperature AndAlso ApplyOption <> eApplyOption.Delete
        End Get
    End Property
    Public ReadOnly Property TemperatureTypeByJointPatternWithTemperatureSelected() As Boolean
        Get
            Return _TemperatureType = eTemperatureType.ByJointPattern AndAlso _AreaTemperatureType = eAreaTemperatureType.Temperature AndAlso ApplyOption <> eApplyOption.Delete
        End Get
    End Property
    Public ReadOnly Property TemperatureTypeByJointPatternWithGradientSelected() As Boolean
        Get
            Return _TemperatureType = eTemperatureType.ByJointPattern AndAlso _AreaTemperatureType <> eAreaTemperatureType.Temperature AndAlso ApplyOption <> eApplyOption.Delete
        End Get
    End Property

    ''' <summary>
    ''' The key used to group this dialog's translated strings.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignAreaTemperatureLoads"
        End Get
    End Property

    Public ReadOnly Property txtAssignAreaTemperatureLoads() As String
        Get
            Return GetTranslation("Assign Area Temperature Loads")
        End Get
    End Property
    Public ReadOnly Property txtReplacesareatemperatureloadsthatareassignedtothespecifiedloadpattern() As String
        Get
            Return GetTranslation("Replaces area temperature loads that are assigned to the specified load pattern")
        End Get
    End Property
    Public ReadOnly Property txtDeletesareatemperatureloadsthatareassignedtothespecifiedloadpattern() As String
        Get
            Return GetTranslation("Deletes area temperature loads that are assigned to the specified load pattern")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.cAreaTemperatureLoadData
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.IDH_SoftwareInterface2ZenleLixBridge_AreaTemperatureLoadData
        End Get
    End Property

    ''' <summary>
    ''' Reports the count of selected area objects, which is the same count the apply command
    ''' checks.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedAreaObjects
    End Function

    ''' <summary>
    ''' Sets the backing field directly and changes the gradient values in place, so no notices are
    ''' raised along the way. The notices for the area-specific properties are sent together after
    ''' the base reset has run.
    ''' </summary>
    Protected Overrides Sub ResetFormToDefaultValues()
        'reset specific values
        _AreaTemperatureType = eAreaTemperatureType.Temperature
        _TemperatureGradient.Value = 0
        MultiplierGradient.Value = 0
        MyBase.ResetFormToDefaultValues()

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, eAreaTemperatureType)(Function(obj) obj.AreaTemperatureType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.AreaTemperatureTypeTemperatureSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.AreaTemperatureTypeTemperatureNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.AreaTemperatureTypeGradientSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, Boolean)(Function(obj) obj.AreaTemperatureTypeGradientNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, cValueDouble)(Function(obj) obj.TemperatureGradient))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, cValueDouble)(Function(obj) obj.MultiplierGradient))
    End Sub

    ''' <summary>
    ''' These Shared fields outlive each dialog instance. They hold the last applied values, which
    ''' the constructor and the Get overrides below read back.
    ''' </summary>
    Private Shared SavedTemperatureType As eTemperatureType = eTemperatureType.ByElement 'default for use when diaglog opened
    Private Shared SavedTemperature As Double = 0 'default for use when diaglog opened
    Private Shared SavedTemperatureGradient As Double = 0 'default for use when diaglog opened
    Private Shared SavedMultiplier As Double = 0 'default for use when diaglog opened
    Private Shared SavedMultiplierGradient As Double = 0 'default for use when diaglog opened
    Private Shared SavedSelectedLoadPatternName As String = "" 'default for use when diaglog opened
    Private Shared SavedSelectedJointPatternName As String = "" 'default for use when diaglog opened
    Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace

    ''' <summary>
    ''' Copies the current form state, including the _Temperature and _Multiplier fields held by the
    ''' base class, into the Shared fields. DoApplyCallBack reads only these fields.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedAreaTemperatureType = _AreaTemperatureType

        SavedTemperatureType = _TemperatureType
        SavedTemperature = _Temperature.Value
        SavedTemperatureGradient = _TemperatureGradient.Value

        SavedMultiplier = _Multiplier.Value
        SavedMultiplierGradient = _MultiplierGradient.Value

        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedJointPatternName = _SelectedJointPatternName

        SavedApplyOption = _ApplyOption
    End Sub

    ''' <summary>
    ''' Updates both the live selection and the saved name, so a dialog opened later also starts on
    ''' this load pattern.
    ''' </summary>
    Public Sub SetSelectedName(inValue As String)
        SelectedLoadPatternName = inValue
        SavedSelectedLoadPatternName = inValue
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
    End Sub

    ''' <summary>
    ''' Asks the command to re-check CanExecute and tells the view that ApplyCommand has changed, so
    ''' it picks up the current enabled state.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        'update apply stuff
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' Saves first, because every value below is read from the Shared fields rather than from the
    ''' instance fields.
    ''' </summary>
    Protected Overrides Sub DoApplyCallBack()
        SaveSharedData()

        ' Turns the saved names into indexes, using the kind strings "LoadPattern" and "Pattern"
        ' together with the current counts.
        Dim localSelectedLoadPatternIndex As Integer = CallBackDefinitions.GetIndex.Invoke("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
        Dim localSelectedJointPatternIndex As Integer = CallBackDefinitions.GetIndex.Invoke("Pattern", SAPData.NumberPatterns, SavedSelectedJointPatternName)

        ' Only one value pair is sent. Example: with the gradient type, a saved gradient of 5 and
        ' a gradient multiplier of 2, the callback receives 5 and 2 and ignores the plain
        ' temperature and multiplier.
        Dim localTemperature As Double = SavedTemperature
        If SavedAreaTemperatureType <> eAreaTemperatureType.Temperature Then
            localTemperature = SavedTemperatureGradient
        End If
        Dim localMultiplier As Double = SavedMultiplier
        If SavedAreaTemperatureType <> eAreaTemperatureType.Temperature Then
            localMultiplier = SavedMultiplierGradient
        End If
        ' Sends the area type as an integer (1 or 3), the temperature type as an integer and the
        ' apply option unchanged.
        CallBackDefinitions.AssignLoadsAreaTemperature.Invoke(localSelectedLoadPatternIndex, CInt(SavedAreaTemperatureType), CInt(SavedTemperatureType), localTemperature, localSelectedJointPatternIndex, localMultiplier, SavedApplyOption)
    End Sub

    ''' <summary>
    ''' Supplies the saved plain values and names to the base class, which can't reach this class's
    ''' Shared fields.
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

    ''' <summary>
    ''' Returns False when there is no text box. The two gradient properties are bound here using
    ''' their saved defaults and backing fields, and every other property name is passed to the base
    ''' class.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
        If oneTextBox Is Nothing Then
            Return False
        Else
            Dim localType As Type = GetType(AssignLoadsAreaTemperatureViewModel)
            Select Case propertyName
                Case "TemperatureGradient"
                    Dim localPropertyName As String = cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, cValueDouble)(Function(obj) obj.TemperatureGradient)
                    SetTextBoxDouble(oneTextBox, propertyName, localType, localPropertyName, SavedTemperatureGradient, _TemperatureGradient)

                    Return True
                Case "MultiplierGradient"
                    Dim localPropertyName As String = cReflectionHelper.GetPropertyName(Of AssignLoadsAreaTemperatureViewModel, cValueDouble)(Function(obj) obj.MultiplierGradient)
                    SetTextBoxDouble(oneTextBox, propertyName, localType, localPropertyName, SavedMultiplierGradient, _MultiplierGradient)

                    Return True
                Case Else
                    Return MyBase.SetTextBox(oneTextBox, propertyName)
            End Select
        End If
    End Function

End Class

End Namespace
