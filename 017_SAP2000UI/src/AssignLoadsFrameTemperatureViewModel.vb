' Drives the dialog that assigns temperature loads to the selected frame objects. The choices the
' user makes are copied into shared fields, so each new instance of the dialog opens with the last
' values used. On Apply, the chosen pattern names are turned into indices and the plain or
' gradient values are sent through an assign callback. A set of computed Boolean flags combines
' three inputs: the frame temperature type, the by-element or by-joint-pattern choice, and the
' apply option. These flags tell the view which inputs to show or enable, and every setter that
' changes one of the three inputs must raise change notices for the flags that depend on it.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Windows
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignLoadsFrameTemperatureViewModel
    Inherits AssignLoadsTemperatureBaseViewModel

#Region "Shared Data"
    ''' <summary>
    ''' These shared fields live for the whole process and are common to every instance.
    ''' DoNewActions, SetTextBox and the GetSaved overrides read them back, so a new dialog starts
    ''' from the last saved input rather than from fixed defaults.
    ''' </summary>
    Private Shared SavedFrameTemperatureType As eFrameTemperatureType = eFrameTemperatureType.Temperature
    Private Shared SavedTemperatureType As eTemperatureType = eTemperatureType.ByElement
    Private Shared SavedTemperature As Double = 0
    Private Shared SavedTemperatureGradient As Double = 0
    Private Shared SavedMultiplier As Double = 0
    Private Shared SavedMultiplierGradient As Double = 0
    ''' <summary>
    ''' An empty name is passed to UpdateLoadPatternNameList when nothing has been chosen yet.
    ''' </summary>
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedJointPatternName As String = ""
    Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace
#End Region

#Region " Constructors "
    ''' <summary>
    ''' The parameterless form uses eViewAction.IN_VALID_VALUE. Both constructors then share the
    ''' same setup in DoNewActions.
    ''' </summary>
    Public Sub New()
        MyBase.New(viewAction:=eViewAction.IN_VALID_VALUE)
        DoNewActions()
    End Sub

    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction:=viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' The backing fields are set directly, not through the property setters, so no change notices
    ''' are raised before the view exists. The pattern lists must be rebuilt before CreateView so
    ''' that the view binds to lists that already hold the saved selection. The event handlers are
    ''' attached last, which keeps the lists in step when patterns are later added or renamed.
    ''' </summary>
    Private Sub DoNewActions()
        _FrameTemperatureType = SavedFrameTemperatureType
        _TemperatureType = SavedTemperatureType

        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedJointPatternName = SavedSelectedJointPatternName
        _ApplyOption = SavedApplyOption

        ' replace the temperature load pattern list variable
        Call UpdateLoadPatternNameList(_SelectedLoadPatternName)
        ' replace the joint pattern list variable
        Call UpdateJointPatternNameList(_SelectedJointPatternName)

        CreateView(ViewEnum.AssignLoadsFrameTemperature, Nothing)

        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.JointPatternsChanged, AddressOf JointPatternsChanged
    End Sub

#End Region

#Region "Properties"

    ' Frame Temperature Types.
    Public Enum eFrameTemperatureType
        ''' <summary>
        ''' The values start at 1. DoApplyCallBack treats 1 as the plain temperature case and both 2
        ''' and 3 as gradient cases, each reading the gradient value and multiplier.
        ''' </summary>
        <cDescriptionAttribute("Temperature")> Temperature = 1
        <cDescriptionAttribute("Temperature Gradient 2-2")> TemperatureGradient22 = 2
        <cDescriptionAttribute("Temperature Gradient 3-3")> TemperatureGradient33 = 3
    End Enum

    Private _FrameTemperatureType As eFrameTemperatureType
    ''' <summary>
    ''' Every flag below is computed from this value, so the setter raises a notice for each of
    ''' them. Without these notices, bound controls would keep showing the inputs for the previous
    ''' type.
    ''' </summary>
    Public Property FrameTemperatureType As eFrameTemperatureType
        Get
            Return _FrameTemperatureType
        End Get
        Set
            _FrameTemperatureType = Value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, eFrameTemperatureType)(Function(obj) obj.FrameTemperatureType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.FrameTemperatureTypeTemperatureSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.FrameTemperatureTypeTemperatureNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.FrameTemperatureTypeGradientSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.FrameTemperatureTypeGradientNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementWithTemperatureSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementWithGradientSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternWithTemperatureSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternWithGradientSelected))
        End Set
    End Property

    ''' <summary>
    ''' The four combined flags depend on the by-element or by-joint-pattern choice as well as on
    ''' the frame type. They are therefore raised here too, alongside the notices the base class
    ''' raises for the temperature-type change.
    ''' </summary>
    Protected Overrides Sub SetOtherOnPropertyChangedForTemperatureType()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementWithTemperatureSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementWithGradientSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternWithTemperatureSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternWithGradientSelected))
    End Sub

    ''' <summary>
    ''' Holds the gradient input used for types 2-2 and 3-3. It is validated as required and
    ''' numeric, and it is shown through the unit converter for COORD_DISP_LOCAL.
    ''' </summary>
    Private _TemperatureGradient As ViewModelBase.cValueDouble
    <UnitTypeAttribute(cDisplayUnit.eType.COORD_DISP_LOCAL),
    MultiValueConverter(GetType(TextBoxUnitConverter)),
    Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property TemperatureGradient As ViewModelBase.cValueDouble
        Get
            Return _TemperatureGradient
        End Get
        Set
            _TemperatureGradient = Value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.TemperatureGradient))
        End Set
    End Property

    ''' <summary>
    ''' Holds the gradient counterpart of the base Multiplier. DoApplyCallBack sends it in place of
    ''' Multiplier whenever the frame type is not plain Temperature.
    ''' </summary>
    Private _MultiplierGradient As ViewModelBase.cValueDouble
    <UnitTypeAttribute(cDisplayUnit.eType.COORD_DISP_LOCAL),
    MultiValueConverter(GetType(TextBoxUnitConverter)),
    Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property MultiplierGradient As ViewModelBase.cValueDouble
        Get
            Return _MultiplierGradient
        End Get
        Set
            _MultiplierGradient = Value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.MultiplierGradient))
        End Set
    End Property

    ''' <summary>
    ''' Each read of this property builds a new command whose action calls Apply(False). Whether it
    ''' can run is decided by the CanExecute of AssignCommandDelegate, not by the instance.
    ''' </summary>
    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(Sub()
                                                 Apply(False)
                                             End Sub)
        End Get
    End Property

    ''' <summary>
    ''' Every flag includes the test ApplyOption &lt;&gt; Delete, so changing the apply option must
    ''' refresh all eight of them.
    ''' </summary>
    Protected Overrides Sub SetOtherOnPropertyChangedForApplyOption()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.FrameTemperatureTypeTemperatureSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.FrameTemperatureTypeTemperatureNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.FrameTemperatureTypeGradientSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.FrameTemperatureTypeGradientNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementWithTemperatureSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByElementWithGradientSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternWithTemperatureSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.TemperatureTypeByJointPatternWithGradientSelected))
    End Sub

    ''' <summary>
    ''' The four flags below form two complementary pairs, and Delete turns both "Selected" flags
    ''' off. For example, TemperatureGradient22 with Replace gives GradientSelected = True and
    ''' TemperatureSelected = False. With Delete, both Selected flags are False and both NotSelected
    ''' flags are True, whatever the type.
    ''' </summary>
    Public ReadOnly Property FrameTemperatureTypeTemperatureSelected As Boolean
        Get
            Return _FrameTemperatureType = eFrameTemperatureType.Temperature AndAlso Not ApplyOption = eApplyOption.Delete
        End Get
    End Property

    Public ReadOnly Property FrameTemperatureTypeTemperatureNotSelected As Boolean
        Get
            Return Not _FrameTemperatureType = eFrameTemperatureType.Temperature OrElse ApplyOption = eApplyOption.Delete
        End Get
    End Property

    Public ReadOnly Property FrameTemperatureTypeGradientSelected As Boolean
        Get
            Return Not _FrameTemperatureType = eFrameTemperatureType.Temperature AndAlso Not ApplyOption = eApplyOption.Delete
        End Get
    End Property

    Public ReadOnly Property FrameTemperatureTypeGradientNotSelected As Boolean
        Get
            Return _FrameTemperatureType = eFrameTemperatureType.Temperature OrElse ApplyOption = eApplyOption.Delete
        End Get
    End Property

    ''' <summary>
    ''' These four flags cross by-element or by-joint-pattern with plain or gradient. While the
    ''' option is not Delete, exactly one of them is True for a given pair of choices, provided the
    ''' temperature type is one of those two values. For example, ByJointPattern with Temperature33
    ''' makes only TemperatureTypeByJointPatternWithGradientSelected True.
    ''' </summary>
    Public ReadOnly Property TemperatureTypeByElementWithTemperatureSelected As Boolean
        Get
            Return _TemperatureType = eTemperatureType.ByElement AndAlso _FrameTemperatureType = eFrameTemperatureType.Temperature AndAlso Not ApplyOption = eApplyOption.Delete
        End Get
    End Property

    Public ReadOnly Property TemperatureTypeByElementWithGradientSelected As Boolean
        Get
            Return _TemperatureType = eTemperatureType.ByElement AndAlso Not _FrameTemperatureType = eFrameTemperatureType.Temperature AndAlso Not ApplyOption = eApplyOption.Delete
        End Get
    End Property

    Public ReadOnly Property TemperatureTypeByJointPatternWithTemperatureSelected As Boolean
        Get
            Return _TemperatureType = eTemperatureType.ByJointPattern AndAlso _FrameTemperatureType = eFrameTemperatureType.Temperature AndAlso Not ApplyOption = eApplyOption.Delete
        End Get
    End Property

    Public ReadOnly Property TemperatureTypeByJointPatternWithGradientSelected As Boolean
        Get
            Return _TemperatureType = eTemperatureType.ByJointPattern AndAlso Not _FrameTemperatureType = eFrameTemperatureType.Temperature AndAlso Not ApplyOption = eApplyOption.Delete
        End Get
    End Property


    ''' <summary>
    ''' This key groups the translated strings returned by the txt properties below.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignFrameTemperatureLoads"
        End Get
    End Property

    Public ReadOnly Property txtAssignFrameTemperatureLoads As String
        Get
            Return GetTranslation("Assign Frame Temperature Loads")
        End Get
    End Property

    Public ReadOnly Property txtReplacesframetemperatureloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Replaces frame temperature loads that are assigned to the specified load pattern")
        End Get
    End Property

    Public ReadOnly Property txtDeletesframetemperatureloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Deletes frame temperature loads that are assigned to the specified load pattern")
        End Get
    End Property


#End Region

#Region "Overrides"
    ''' <summary>
    ''' The help topic for the general temperature page is shared with the other load-assignment
    ''' dialogs. The bridge topic that follows is specific to frames.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return Global.ZENLELIX.Core.UI.eSAP2000HelpTopic.AssignLoads_Temperature
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return Global.ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic.AssignFrame_LoadTemperature
        End Get
    End Property

    ''' <summary>
    ''' Only selected frame objects are counted. Other selected object types do not count toward
    ''' this dialog.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedFrameObjects
    End Function

    ' Reset the data input form to the default values
    Protected Overrides Sub ResetFormToDefaultValues()
        ' The backing field is written directly, so no notice fires here. The notices are raised
        ' after the base reset so that the flags are refreshed against the apply option the base
        ' has just restored.
        _FrameTemperatureType = eFrameTemperatureType.Temperature
        _TemperatureGradient.Value = 0
        MultiplierGradient.Value = 0

        ' Reset the rest of the system
        MyBase.ResetFormToDefaultValues()

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, eFrameTemperatureType)(Function(obj) obj.FrameTemperatureType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.FrameTemperatureTypeTemperatureSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.FrameTemperatureTypeTemperatureNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.FrameTemperatureTypeGradientSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, Boolean)(Function(obj) obj.FrameTemperatureTypeGradientNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.TemperatureGradient))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.MultiplierGradient))
    End Sub

    ' Save all the AssignLoadsFrameTemperatureViewModel data in a shared location.
    Protected Overrides Sub SaveSharedData()
        ' The temperature type and apply option are copied alongside the frame-specific values.
        ' All of them must be saved together, because DoApplyCallBack reads only from these shared
        ' fields.
        SavedFrameTemperatureType = _FrameTemperatureType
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
    ''' The name is written to the shared field as well as the property. The choice therefore
    ''' survives into the next dialog even if Apply is never run.
    ''' </summary>
    Public Sub SetSelectedName(inValue As String)
        SelectedLoadPatternName = inValue
        SavedSelectedLoadPatternName = inValue
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
    End Sub


    ''' <summary>
    ''' The notice for ApplyCommand makes the binding fetch the command again, so its enabled state
    ''' is checked anew.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' SaveSharedData must run first, because every value below is read from the shared fields
    ''' rather than the instance fields. Calling it later would send the previous Apply's input.
    ''' </summary>
    Protected Overrides Sub DoApplyCallBack()
        SaveSharedData()

        Dim iLoadPat As Integer, iPattern As Integer, temperature As Double, Multiplier As Double

        ' The first argument names which list to search, and the count bounds that search. The
        ' returned indices are passed on to the assign callback unchanged.
        iLoadPat = CallBackDefinitions.GetIndex.Invoke("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
        iPattern = CallBackDefinitions.GetIndex.Invoke("Pattern", SAPData.NumberPatterns, SavedSelectedJointPatternName)
        ' Only one value pair is sent. With Temperature, the plain values go; with
        ' TemperatureGradient22 or 33, the gradient values replace both. For example, a saved
        ' temperature of 20 with a gradient of 5 sends 5 for a 3-3 gradient.
        temperature = SavedTemperature
        If Not SavedFrameTemperatureType = eFrameTemperatureType.Temperature Then
            temperature = SavedTemperatureGradient
        End If
        Multiplier = SavedMultiplier
        If Not SavedFrameTemperatureType = eFrameTemperatureType.Temperature Then
            Multiplier = SavedMultiplierGradient
        End If

        ' The frame type, temperature type and apply option are passed as the enum values saved
        ' above. Both indices are always sent, even when only one of them applies to the chosen
        ' type.
        CallBackDefinitions.AssignLoadsFrameTemperature.Invoke(iLoadPat, SavedFrameTemperatureType, SavedTemperatureType,
                                                               temperature, iPattern, Multiplier, SavedApplyOption)
    End Sub

#End Region

#Region "Commands"
    ''' <summary>
    ''' This command is enabled only while the model is unlocked and at least one frame is selected.
    ''' Both checks use shared state, so the action given to the constructor plays no part in them.
    ''' </summary>
    Public Class AssignCommandDelegate
        Inherits DelegateCommand
        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedFrameObjects > 0
        End Function
    End Class
#End Region

#Region "Description Attribute"
    ''' <summary>
    ''' MyType ties these description strings to this class, so the Description attributes on
    ''' eFrameTemperatureType are looked up against this view model.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(AssignLoadsFrameTemperatureViewModel)
            End Get
        End Property
    End Class
#End Region

#Region "Retrieve Inputs"
    ''' <summary>
    ''' These overrides give the base class the values saved by this class. Each dialog type keeps
    ''' its own shared storage, even though the base class handles the common fields.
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
#End Region

#Region "Set TextBox Name"

    ''' <summary>
    ''' The two gradient boxes are handled here, and every other property name falls through to the
    ''' base class. A Nothing text box returns False without being touched.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
        Dim useTemplate As Boolean
        If oneTextBox Is Nothing Then Return False

        Dim theType As Type, thePropertyName As String
        theType = GetType(AssignLoadsFrameTemperatureViewModel)

        Select Case propertyName
            Case "TemperatureGradient"
                thePropertyName = cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.TemperatureGradient)
                ' The saved gradient and its backing field are passed together with the property
                ' name built from the lambda. The text box is then set up for that property using
                ' the value kept from the last use.
                Call SetTextBoxDouble(oneTextBox, propertyName, theType, thePropertyName, SavedTemperatureGradient, _TemperatureGradient)
                useTemplate = True
            Case "MultiplierGradient"
                thePropertyName = cReflectionHelper.GetPropertyName(Of AssignLoadsFrameTemperatureViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.MultiplierGradient)
                Call SetTextBoxDouble(oneTextBox, propertyName, theType, thePropertyName, SavedMultiplierGradient, _MultiplierGradient)
                useTemplate = True
            Case Else
                useTemplate = MyBase.SetTextBox(oneTextBox, propertyName)
        End Select

        Return useTemplate
    End Function


#End Region

End Class


End Namespace
