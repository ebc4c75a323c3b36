' Backs the frame fireproofing assignment dialog. It holds the fireproofing type, thickness,
' perimeter, density, top-flange and load options that the form binds to, and passes them to
' AssignLoadsFrameFireproofing when applied. Shared Saved* fields keep the last applied values
' across dialog instances: the shared constructor seeds them with unit-dependent defaults, and
' DoNewActions copies them into each new instance. Derived Boolean properties turn the
' fireproofing type and the apply option into show/hide flags, and every setter raises change
' notices for each flag it affects. The load pattern list is rebuilt from the model at
' construction and on each LoadPatternsChanged event, and Apply validates, saves the shared data,
' then assigns from it.
Imports SAP2000UI.CallBackDefinitions
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports SAP2000UI.CSIMDIForm.SAP2000Form


Namespace SAP2000UI
Public Class AssignLoadsFrameFireproofingViewModel
    Inherits ViewModelBaseAssign

#Region " Enums "


    ''' <summary>
    ''' Fireproofing kinds offered by the form. Each member carries a cDescription text for display,
    ''' and Apply copies its numeric value straight into the type field of the fireproofing record,
    ''' which is why the numbers must stay as they are.
    ''' </summary>
    Public Enum eFireproofingType
        ' Values need to match the APIs
        <AssignLoadsFrameFireproofingViewModel.cDescription("Sprayed On Fireproofing with Auto Perimeter")> _
        SprayedWithAutoPerimeter = 1
        <AssignLoadsFrameFireproofingViewModel.cDescription("Sprayed On Fireproofing with User Perimeter")> _
        SprayedWithUserPerimeter = 2
        <AssignLoadsFrameFireproofingViewModel.cDescription("Encased in Concrete Box")> _
        EncasedInConcreteBox = 3
    End Enum

#End Region

    ''' <summary>
    ''' These Saved* fields are shared by every instance. SaveSharedData writes them, and
    ''' DoNewActions and SetTextBox read them, so a dialog opened later starts from the values last
    ''' applied in an earlier one.
    ''' </summary>
    Private Shared SavedFireproofingType As eFireproofingType
    Private Shared SavedThickness As Double
    Private Shared SavedPerimeter As Double
    Private Shared SavedDensity As Double
    Private Shared SavedIsOnTopFlange As Boolean
    Private Shared SavedIsIncludedInSelfWeight As Boolean
    Private Shared SavedIsIncludedInGravityLoads As Boolean
    Private Shared SavedIsIncludedInLoadPattern As Boolean
    Private Shared SavedSelectedLoadPatternName As String
    Private Shared SavedApplyOption As eApplyOption
    ''' <summary>
    ''' Holds the instance copy of the chosen type. The helper flags below read this field directly
    ''' rather than the property.
    ''' </summary>
    Private _FireproofingType As eFireproofingType

#Region " ctor / Shared Constructor "

#Region " Shared Data - Suggested by ZenleLixBridge "

    ''' <summary>
    ''' Runs once, before the first use of the class. The metric or imperial branch is chosen from
    ''' the database units at that moment, and a later unit switch does not run it again. Only the
    ''' values that a later Apply saves replace these seeds.
    ''' </summary>
    Shared Sub New()
        'Set suggested defaults
        SavedFireproofingType = eFireproofingType.SprayedWithAutoPerimeter

        'Define specific values depending on if units are metric or not.
        'Really these are just suggestions and could be particular to the company producing this model.
        If CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric() Then
            ' Metric seeds are 5 cm of thickness and 60 cm of perimeter. Each number is multiplied
            ' by the centimeter factor, so the stored value is in the same database units that
            ' Apply passes on.
            SavedThickness = 5.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Centimeters)
            SavedPerimeter = 60.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Centimeters)
        Else
            ' Imperial seeds are 2 in of thickness and 24 in of perimeter, scaled the same way
            ' with the inch factor.
            SavedThickness = 2.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Inches)
            SavedPerimeter = 24.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Inches)
        End If

        ' Density is seeded as 15 in pound and foot units for both unit systems, then scaled to
        ' database units.
        SavedDensity = 15.0 * cDisplayUnit.DensityFactorUnitToDB(cUnits.eForce.Pounds, cUnits.eLength.Feet)

        SavedIsOnTopFlange = False

        SavedIsIncludedInSelfWeight = True
        SavedIsIncludedInGravityLoads = True
        SavedIsIncludedInLoadPattern = False
        ' An empty name means no saved pattern. UpdateLoadPatternNameList ignores "" and falls
        ' back to the first live pattern in sorted order.
        SavedSelectedLoadPatternName = ""

        ' Replace is the starting apply option, so all parameter controls are shown until Delete
        ' is picked.
        SavedApplyOption = eApplyOption.Replace

    End Sub

#End Region

    ''' <summary>
    ''' Uses eViewAction.Unknown when no action is given. Both constructors share the same set-up in
    ''' DoNewActions.
    ''' </summary>
    Sub New()
        MyBase.New(eViewAction.Unknown)
        Me.DoNewActions()
    End Sub

    Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        Me.DoNewActions()
    End Sub

    ''' <summary>
    ''' Common in ctors
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DoNewActions()

        ' Instance fields start from the shared values. Backing fields are set directly, so no
        ' change notices fire before the view exists.
        Me._FireproofingType = SavedFireproofingType

        Me._IsOnTopFlange = SavedIsOnTopFlange

        Me._IsIncludedInSelfWeight = SavedIsIncludedInSelfWeight
        Me._IsIncludedInGravityLoads = SavedIsIncludedInGravityLoads
        Me._IsIncludedInLoadPattern = SavedIsIncludedInLoadPattern
        Me._SelectedLoadPatternName = SavedSelectedLoadPatternName

        Me._ApplyOption = SavedApplyOption

        ' Must come after _SelectedLoadPatternName is set, because that name is passed in as the
        ' preferred selection. If the saved pattern is still live it stays selected; otherwise the
        ' first live name in sorted order is picked.
        Me.UpdateLoadPatternNameList(Me._SelectedLoadPatternName)

        ' The view is created only after the fields and the pattern list are filled, so its first
        ' binding pass reads complete values.
        Me.CreateView(ViewEnum.AssignLoadsFrameFireproofing, Nothing)

        ' Subscribes this instance to pattern changes made elsewhere, so the combo list and
        ' selection are rebuilt while the dialog is open.
        AddHandler Events.LoadPatternsChanged, AddressOf Me.LoadPatternsChanged

    End Sub

#End Region

#Region " New Biz Rules for ZenleLixBridge Dialogs "

    Public Property FireproofingType() As eFireproofingType
        Get
            Return _FireproofingType
        End Get
        Set(ByVal value As eFireproofingType)
            Me._FireproofingType = value
            ' Besides the type itself, every flag that depends on _FireproofingType is announced,
            ' so the bound controls re-evaluate their visibility after each type change.
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, eFireproofingType)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.FireproofingType))

            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.SprayedFireproofingSelected))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.SprayedWithAutoPerimeterSelected))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.SprayedWithAutoPerimeterNotSelected))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.SprayedWithUserPerimeterSelected))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.SprayedWithUserPerimeterNotSelected))

            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.EncasedInConcreteBoxSelected))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.EncasedInConcreteBoxNotSelected))
        End Set
    End Property


    ''' <summary>
    ''' Backing value for the thickness text box. ResetFormToDefaultValues and SaveSharedData treat
    ''' its Value as a number in database length units.
    ''' </summary>
    Private _Thickness As ViewModelBase.cValueDouble

    ''' <summary>
    ''' Shown in the current length display unit through the converter. Input is rejected when it is
    ''' empty, fails the numeric check, or is not greater than zero.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Length)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))> _
    Public Property Thickness() As ViewModelBase.cValueDouble
        Get
            Return _Thickness
        End Get
        Set(ByVal value As ViewModelBase.cValueDouble)
            Me._Thickness = value
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, ViewModelBase.cValueDouble)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.Thickness))
        End Set
    End Property


    Private _Perimeter As ViewModelBase.cValueDouble

    ''' <summary>
    ''' Uses the same length conversion and the same three validation rules as Thickness.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Length)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))> _
    Public Property Perimeter() As ViewModelBase.cValueDouble
        Get
            Return _Perimeter
        End Get
        Set(ByVal value As ViewModelBase.cValueDouble)
            Me._Perimeter = value
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, ViewModelBase.cValueDouble)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.Perimeter))
        End Set
    End Property


    Private _Density As ViewModelBase.cValueDouble

    ''' <summary>
    ''' Converted as a weight-density unit rather than a length unit, with the same three validation
    ''' rules.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.DensityWeight)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))> _
    Public Property Density() As ViewModelBase.cValueDouble
        Get
            Return _Density
        End Get
        Set(ByVal value As ViewModelBase.cValueDouble)
            Me._Density = value
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, ViewModelBase.cValueDouble)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.Density))
        End Set
    End Property

    Private _IsOnTopFlange As Boolean
    Public Property IsOnTopFlange() As Boolean
        Get
            Return _IsOnTopFlange
        End Get
        Set(ByVal value As Boolean)
            Me._IsOnTopFlange = value
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.IsOnTopFlange))
        End Set
    End Property


    Private _IsIncludedInSelfWeight As Boolean
    Public Property IsIncludedInSelfWeight() As Boolean
        Get
            Return _IsIncludedInSelfWeight
        End Get
        Set(ByVal value As Boolean)
            Me._IsIncludedInSelfWeight = value
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.IsIncludedInSelfWeight))
        End Set
    End Property

    Private _IsIncludedInGravityLoads As Boolean
    Public Property IsIncludedInGravityLoads() As Boolean
        Get
            Return _IsIncludedInGravityLoads
        End Get
        Set(ByVal value As Boolean)
            Me._IsIncludedInGravityLoads = value
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.IsIncludedInGravityLoads))
        End Set
    End Property

    Private _IsIncludedInLoadPattern As Boolean
    Public Property IsIncludedInLoadPattern() As Boolean
        Get
            Return _IsIncludedInLoadPattern
        End Get
        Set(ByVal value As Boolean)
            Me._IsIncludedInLoadPattern = value
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.IsIncludedInLoadPattern))

            ' LoadPatternExposed and LoadPatternNotExposed are computed from this flag, so they
            ' are announced together with it.
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.LoadPatternExposed))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.LoadPatternNotExposed))
        End Set
    End Property

    Private _LoadPatternNameList As New List(Of String)
    ''' <summary>
    ''' Each get builds a new list that copies the internal names in order. Callers cannot change
    ''' _LoadPatternNameList through it, and a binding sees a new object after each change notice.
    ''' </summary>
    Public ReadOnly Property LoadPatternNameList() As List(Of String)
        Get
            Dim ReturnValue As New List(Of String)

            For i As Integer = 0 To _LoadPatternNameList.Count - 1
                ReturnValue.Add(_LoadPatternNameList(i))
            Next

            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' For each name in the sorted live list, holds its 1-based position in the full, unsorted
    ''' pattern list read from the model. For example, if the model order is A, B, C and only C and
    ''' B are live, the sorted list is B, C and this array is 2, 3.
    ''' </summary>
    Private _LoadPatternIndexList As Integer()
    Private _SelectedLoadPatternName As String
    Public Property SelectedLoadPatternName() As String
        Get
            Return _SelectedLoadPatternName
        End Get
        Set(ByVal value As String)
            ' Only stores the name, without raising a change notice. SaveSharedData later copies
            ' it, and Apply looks up its index from there.
            Me._SelectedLoadPatternName = value
        End Set
    End Property

    Private _ApplyOption As eApplyOption
    Public Property ApplyOption() As eApplyOption
        Get
            Return _ApplyOption
        End Get
        Set(ByVal value As eApplyOption)
            Me._ApplyOption = value
            ' Every helper flag includes a Delete test, so all of them are raised here. Picking
            ' Delete hides every parameter control, and leaving Delete shows them again.
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, eApplyOption)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.ApplyOption))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.DeleteOptionSelected))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.DeleteOptionNotSelected))

            'Some raid to show/hide form controls
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.SprayedFireproofingSelected))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.SprayedWithAutoPerimeterSelected))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.SprayedWithAutoPerimeterNotSelected))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.SprayedWithUserPerimeterSelected))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.SprayedWithUserPerimeterNotSelected))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.EncasedInConcreteBoxSelected))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.EncasedInConcreteBoxNotSelected))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.LoadPatternExposed))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.LoadPatternNotExposed))
        End Set
    End Property

#Region " Flattened Commands "

    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            ' A new delegate is built on each get, bound to Apply. Its CanExecute is evaluated
            ' fresh each time it is asked.
            Return New AssignCommandDelegate(AddressOf Me.Apply)
        End Get
    End Property

    Public ReadOnly Property ResetFormToDefaultValuesCommand() As ViewModelBase.DelegateCommand
        Get
            Return New ViewModelBase.DelegateCommand(AddressOf Me.ResetFormToDefaultValues)
        End Get
    End Property

#End Region

#Region " Helpers property for tight binding on Enums to show/hide controls on the form"
    ''' <summary>
    ''' Each Selected and NotSelected pair is an exact logical complement, so the view can bind
    ''' visibility either way without a converter.
    ''' </summary>
    Public ReadOnly Property DeleteOptionSelected() As Boolean
        Get
            Return (Me.ApplyOption = eApplyOption.Delete)
        End Get
    End Property

    Public ReadOnly Property DeleteOptionNotSelected() As Boolean
        Get
            Return (Me.ApplyOption <> eApplyOption.Delete)
        End Get
    End Property

    Public ReadOnly Property SprayedFireproofingSelected() As Boolean
        Get
            ' True for either sprayed type unless Delete is chosen. For example, with
            ' SprayedWithUserPerimeter and Replace the result is true, and with the same type and
            ' Delete it is false.
            Return (Me._FireproofingType = eFireproofingType.SprayedWithAutoPerimeter OrElse Me._FireproofingType = eFireproofingType.SprayedWithUserPerimeter) _
            AndAlso (Me.ApplyOption <> eApplyOption.Delete)
        End Get
    End Property

    Public ReadOnly Property SprayedWithAutoPerimeterSelected() As Boolean
        Get
            Return (Me._FireproofingType = eFireproofingType.SprayedWithAutoPerimeter) _
                AndAlso (Me.ApplyOption <> eApplyOption.Delete)
        End Get
    End Property
    Public ReadOnly Property SprayedWithAutoPerimeterNotSelected() As Boolean
        Get
            ' The negation of SprayedWithAutoPerimeterSelected by De Morgan's rule. With
            ' EncasedInConcreteBox and Replace the result is true, because the type differs.
            Return (Me._FireproofingType <> eFireproofingType.SprayedWithAutoPerimeter) _
                OrElse (Me.ApplyOption = eApplyOption.Delete)
        End Get
    End Property

    Public ReadOnly Property SprayedWithUserPerimeterSelected() As Boolean
        Get
            Return (Me._FireproofingType = eFireproofingType.SprayedWithUserPerimeter) _
                AndAlso (Me.ApplyOption <> eApplyOption.Delete)
        End Get
    End Property

    Public ReadOnly Property SprayedWithUserPerimeterNotSelected() As Boolean
        Get
            Return (Me._FireproofingType <> eFireproofingType.SprayedWithUserPerimeter) _
                OrElse (Me.ApplyOption = eApplyOption.Delete)
        End Get
    End Property

    Public ReadOnly Property EncasedInConcreteBoxSelected() As Boolean
        Get
            ' Tests only for the concrete box type; the Delete rule matches the sprayed flags.
            Return (Me._FireproofingType = eFireproofingType.EncasedInConcreteBox) _
                AndAlso (Me.ApplyOption <> eApplyOption.Delete)
        End Get
    End Property

    Public ReadOnly Property EncasedInConcreteBoxNotSelected() As Boolean
        Get
            Return (Me._FireproofingType <> eFireproofingType.EncasedInConcreteBox) _
                OrElse (Me.ApplyOption = eApplyOption.Delete)
        End Get
    End Property


    Public ReadOnly Property LoadPatternExposed() As Boolean
        Get
            ' True only when the load pattern option is on and the apply option is not Delete.
            ' This drives whether the pattern selector is shown.
            Return (Me._IsIncludedInLoadPattern) _
                AndAlso (Me.ApplyOption <> eApplyOption.Delete)
        End Get
    End Property
    Public ReadOnly Property LoadPatternNotExposed() As Boolean
        Get
            ' The complement of LoadPatternExposed. With the option off, or with Delete chosen,
            ' the result is true.
            Return (Not (Me._IsIncludedInLoadPattern)) OrElse (Me.ApplyOption = eApplyOption.Delete)
        End Get
    End Property
#End Region

#Region " Overrides "
    ''' <summary>
    ''' Return the translation key used to look up the translated strings
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            ' This fixed key groups the txt* lookups below under this dialog.
            Return "AssignFrameFireproofing"
        End Get
    End Property

#Region " Translation "
    Public ReadOnly Property txtAssignFrameFireproofing() As String
        Get
            ' Each txt* property passes the English source text to GetTranslation under the key
            ' above. Changing a string here also changes the key it is looked up by.
            Return GetTranslation("Assign Frame Fireproofing")
        End Get
    End Property

    Public ReadOnly Property txtFireproofingType() As String
        Get
            Return GetTranslation("Fireproofing Type")
        End Get
    End Property
    Public ReadOnly Property txtSprayedOnFireproofingwithAutoPerimeter() As String
        Get
            Return GetTranslation("Sprayed On Fireproofing with Auto Perimeter")
        End Get
    End Property
    Public ReadOnly Property txtSprayedOnFireproofingwithUserPerimeter() As String
        Get
            Return GetTranslation("Sprayed On Fireproofing with User Perimeter")
        End Get
    End Property
    Public ReadOnly Property txtEncasedinConcreteBox() As String
        Get
            Return GetTranslation("Encased in Concrete Box")
        End Get
    End Property
    Public ReadOnly Property txtParameters() As String
        Get
            Return GetTranslation("Parameters")
        End Get
    End Property
    Public ReadOnly Property txtFireproofingWeightperUnitVolume() As String
        Get
            Return GetTranslation("Fireproofing Weight per Unit Volume")
        End Get
    End Property
    Public ReadOnly Property txtFireproofingThickness() As String
        Get
            Return GetTranslation("Fireproofing Thickness")
        End Get
    End Property
    Public ReadOnly Property txtFireproofingCoverThickness() As String
        Get
            Return GetTranslation("Fireproofing Cover Thickness")
        End Get
    End Property
    Public ReadOnly Property txtFireproofingPerimeteratcenteroffireproofing() As String
        Get
            Return GetTranslation("Fireproofing Perimeter (at center of fireproofing)")
        End Get
    End Property
    Public ReadOnly Property txtFireproofingOnTopFlange() As String
        Get
            Return GetTranslation("Fireproofing on Top Flange")
        End Get
    End Property
    Public ReadOnly Property txtLoadOptions() As String
        Get
            Return GetTranslation("Load Options")
        End Get
    End Property
    Public ReadOnly Property txtIncludeinSelfWeight() As String
        Get
            Return GetTranslation("Include in Self Weight")
        End Get
    End Property
    Public ReadOnly Property txtIncludeinFrameObjectGravityLoads() As String
        Get
            Return GetTranslation("Include in Frame Object Gravity Loads")
        End Get
    End Property
    Public ReadOnly Property txtIncludeinthisLoadPattern() As String
        Get
            Return GetTranslation("Include in this Load Pattern")
        End Get
    End Property
    Public ReadOnly Property txtReplacesfireproofingassignmentsforselectedframeobjects() As String
        Get
            Return GetTranslation("Replaces fireproofing assignments for selected frame objects")
        End Get
    End Property
    Public ReadOnly Property txtDeletesireproofingassignmentsforselectedframeobjects() As String
        Get
            Return GetTranslation("Deletes fireproofing assignments for selected frame objects")
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Return the help topic for the Window if SAP2000
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            ' Both help overrides return the same fireproofing assignment topic, one for each host
            ' application.
            Return eSAP2000HelpTopic.Frame_Assignment___Fireproofing
        End Get
    End Property

    ''' <summary>
    ''' Return the help topic for the Window if csibridge
    ''' </summary>
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.Frame_Assignment___Fireproofing
        End Get
    End Property

    Protected Overrides Sub UnitsWereChanged()
        ' Re-announces the three unit-bearing values so their converters redisplay them in the
        ' newly chosen units. The stored database values are not changed.
        Me.OnPropertyChanged(Me.Thickness)
        Me.OnPropertyChanged(Me.Perimeter)
        Me.OnPropertyChanged(Me.Density)
    End Sub

    Protected Overrides Function NumberSelectedObjects() As Integer
        ' The selected object count for this dialog is the number of selected frame objects.
        Return SAPData.NumberSelectedFrameObjects
    End Function


    ''' <summary>
    ''' Set the variable properties to their default values
    ''' </summary>
    Protected Sub ResetFormToDefaultValues()
        ' Looks for a pattern named "Dead", ignoring case, and takes the first match. If no such
        ' pattern is live, the current selection is kept.
        For i As Integer = 0 To _LoadPatternNameList.Count - 1
            If StrCompX(_LoadPatternNameList(i), "Dead", CompareMethod.Text) = 0 Then
                _SelectedLoadPatternName = _LoadPatternNameList(i)
                Exit For
            End If
        Next

        ' Defaults match the shared constructor's seeds, but they are written only to this
        ' instance; the Saved* fields change only when SaveSharedData runs.
        _FireproofingType = eFireproofingType.SprayedWithAutoPerimeter

        'Define specific values depending on if units are metric or not.
        'Really these are just suggestions and could be particular to the company producing this model.
        If CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric() Then
            ' Only the Value of each existing cValueDouble is replaced, so these three fields must
            ' already hold objects when the reset command runs.
            _Thickness.Value = 5.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Centimeters)
            _Perimeter.Value = 60.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Centimeters)
        Else
            _Thickness.Value = 2.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Inches)
            _Perimeter.Value = 24.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Inches)
        End If

        _Density.Value = 15.0 * cDisplayUnit.DensityFactorUnitToDB(cUnits.eForce.Pounds, cUnits.eLength.Feet)

        _IsOnTopFlange = False

        _IsIncludedInSelfWeight = True
        _IsIncludedInGravityLoads = True
        _IsIncludedInLoadPattern = False
        _ApplyOption = eApplyOption.Replace

        ' All fields are assigned first through their backing fields, then each property is
        ' announced once. This way, no flag is computed from a half-reset state.
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, eFireproofingType)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.FireproofingType))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, String)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.SelectedLoadPatternName))

        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, ViewModelBase.cValueDouble)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.Thickness))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, ViewModelBase.cValueDouble)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.Perimeter))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, ViewModelBase.cValueDouble)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.Density))

        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.IsOnTopFlange))

        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.IsIncludedInSelfWeight))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.IsIncludedInGravityLoads))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.IsIncludedInLoadPattern))

        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, eApplyOption)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.ApplyOption))

        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.DeleteOptionNotSelected))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.DeleteOptionSelected))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.SprayedFireproofingSelected))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.SprayedWithAutoPerimeterSelected))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.SprayedWithAutoPerimeterNotSelected))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.SprayedWithUserPerimeterSelected))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.SprayedWithUserPerimeterNotSelected))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.EncasedInConcreteBoxSelected))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.EncasedInConcreteBoxNotSelected))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.LoadPatternExposed))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, Boolean)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.LoadPatternNotExposed))
    End Sub

#Region " Load Pattern List and Case "
    ''' <summary>
    ''' Handle when load patterns are changed from the event system
    ''' </summary>
    Protected Sub LoadPatternsChanged()
        ' Passes the current selection as the preferred name, so a pattern change elsewhere keeps
        ' the user's choice whenever that pattern is still live.
        Me.UpdateLoadPatternNameList(Me._SelectedLoadPatternName)
    End Sub

    ''' <summary>
    ''' Update the list of Load Patterns from the API call
    ''' </summary>
    Protected Sub UpdateLoadPatternNameList(Optional ByVal desiredSelectedName As String = "")
        ' Collects every pattern name in model order, live or not, so that positions in the full
        ' list can be found after the live names are sorted.
        Dim patternNameList As New List(Of String)

        ' Cleared before refilling, so pattern names that were removed do not linger between
        ' calls.
        Me._LoadPatternNameList.Clear()

        'get list of load patterns
        GetLoadPatterns(SAPData.NumberLoadPatterns, SAPData.LoadPattern)

        'put list of load patterns into list for form
        For i As Integer = 1 To SAPData.NumberLoadPatterns
            ' Model patterns are read from index 1 to NumberLoadPatterns. Every name goes to the
            ' full list, but only patterns whose alive flag is set reach the form's list.
            patternNameList.Add(SAPData.LoadPattern(i).Name)
            If SAPData.LoadPattern(i).alive Then
                'include live load patterns
                Me._LoadPatternNameList.Add(SAPData.LoadPattern(i).Name)
            End If
        Next

        ' Sorting happens before the index table is built, so the positions in
        ' _LoadPatternIndexList follow the sorted order.
        fFormBaseZero.SortListBoxLabels(Me._LoadPatternNameList)

        'store indexes for each pattern name in list
        If Me._LoadPatternNameList.Count > 0 Then
            ReDim Me._LoadPatternIndexList(Me._LoadPatternNameList.Count - 1)
            For i As Integer = 0 To Me._LoadPatternNameList.Count - 1
                ' IndexOf is zero-based, and adding 1 gives the model's 1-based number. When two
                ' patterns share a name, both entries get the position of the first one.
                Me._LoadPatternIndexList(i) = patternNameList.IndexOf(Me._LoadPatternNameList(i)) + 1
            Next
        Else
            ' With no live patterns, the array still gets one element, holding 0.
            ReDim Me._LoadPatternIndexList(0)
        End If

        ' Selection priority is the name passed in, then the saved name, then the first sorted
        ' name. For example, with live names Dead and Live, a passed name of Wind and a saved name
        ' of Live, the result is Live.
        If Me._LoadPatternNameList.Count > 0 Then
            Dim prioitySelectedName As String = ""
            'Select the name if passed in... takes first priority
            If desiredSelectedName <> "" AndAlso Me._LoadPatternNameList.Contains(desiredSelectedName) Then
                prioitySelectedName = desiredSelectedName

                'Select the name from a previous session if valid... takes second priority
            ElseIf SavedSelectedLoadPatternName <> "" AndAlso Me._LoadPatternNameList.Contains(SavedSelectedLoadPatternName) Then
                prioitySelectedName = SavedSelectedLoadPatternName
            End If

            If prioitySelectedName <> "" Then
                Me._SelectedLoadPatternName = prioitySelectedName
            Else
                'just select the first item in the list since the list is not empty
                Me._SelectedLoadPatternName = Me._LoadPatternNameList(0)
            End If
        Else
            ' With no live patterns, the selection is cleared to Nothing rather than "", so bound
            ' combo boxes show no item.
            Me._SelectedLoadPatternName = Nothing
        End If

        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, String)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.SelectedLoadPatternName))
        ' Both notices are raised after the rebuild, so the combo gets the new list and the new
        ' selection together.
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, List(Of String))(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.LoadPatternNameList))

    End Sub

#End Region

    ''' <summary>
    ''' Transfer the local selected values to the shared values so they are saved for the next time the form opens
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        ' Apply calls this before it builds the fireproofing record, so the record is always
        ' filled from these shared fields, and the next dialog starts from the same values.
        SavedFireproofingType = Me._FireproofingType

        SavedThickness = Me._Thickness.Value
        SavedPerimeter = Me._Perimeter.Value
        SavedDensity = Me._Density.Value

        SavedIsOnTopFlange = Me._IsOnTopFlange

        SavedIsIncludedInSelfWeight = Me._IsIncludedInSelfWeight
        SavedIsIncludedInGravityLoads = Me._IsIncludedInGravityLoads
        SavedIsIncludedInLoadPattern = Me._IsIncludedInLoadPattern
        SavedSelectedLoadPatternName = Me._SelectedLoadPatternName

        SavedApplyOption = Me._ApplyOption

    End Sub

    Protected Overrides Sub UpdateApply()
        ' Asks for CanExecute to be checked again. The notice for ApplyCommand makes bindings read
        ' the property again, which returns a new delegate.
        Me.ApplyCommand.RaiseCanExecuteChanged()
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, AssignLoadsFrameFireproofingViewModel.AssignCommandDelegate)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.ApplyCommand))
    End Sub

    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        'This action came from a dialog, make sure everything is valid
        If Not Me._View Is Nothing Then
            ' Only a dialog call has a view to validate. If any bound rule fails, nothing is saved
            ' or assigned.
            If Not Me.ValidateView(Me._View) Then Exit Sub
        End If

        Me.SaveSharedData()

        Dim fireproofing As TYFFireProofing
        fireproofing = Nothing
        ' The record is filled from the shared fields that were just written, not from the
        ' instance fields.
        fireproofing.type = SavedFireproofingType
        fireproofing.Thickness = SavedThickness
        fireproofing.Perimeter = SavedPerimeter
        fireproofing.density = SavedDensity
        fireproofing.TF = SavedIsOnTopFlange
        fireproofing.IncludeInSelfWeight = SavedIsIncludedInSelfWeight
        fireproofing.IncludeInGravityLoads = SavedIsIncludedInGravityLoads

        If SavedIsIncludedInLoadPattern Then
            ' With the option on, this holds the index that GetIndex finds for the saved pattern
            ' name among the model's patterns; with the option off, it is 0.
            fireproofing.IncludeInThisLoadPattern = GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)
        Else
            fireproofing.IncludeInThisLoadPattern = 0
        End If

        ' The saved apply option tells the assignment call whether to replace or delete the
        ' fireproofing on the selected frame objects.
        AssignLoadsFrameFireproofing(fireproofing, SavedApplyOption)

    End Sub
#End Region

    ''' <summary>
    ''' One Textbox has the focus.
    ''' Set the property associated with that textbox to the respective shared variable
    ''' </summary>
    ''' <remarks>Called from the attached property, OnGotFocus value changed</remarks>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
        ' A missing text box is not handled and returns False.
        If oneTextBox Is Nothing Then Return False

        Dim textBoxModelType As Type = GetType(AssignLoadsFrameFireproofingViewModel)

        ' Matches the bound property name. For "Thickness", the base helper gets the saved
        ' thickness and the _Thickness field for that box; each handled case returns True.
        Select Case propertyName
            Case "Thickness"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, textBoxModelType, cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, ViewModelBase.cValueDouble)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.Thickness), SavedThickness, Me._Thickness)
                Return True

            Case "Perimeter"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, textBoxModelType, cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, ViewModelBase.cValueDouble)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.Perimeter), SavedPerimeter, Me._Perimeter)
                Return True

            Case "Density"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, textBoxModelType, cReflectionHelper.GetPropertyName(Of AssignLoadsFrameFireproofingViewModel, ViewModelBase.cValueDouble)(Function(obj As AssignLoadsFrameFireproofingViewModel) obj.Density), SavedDensity, Me._Density)
                Return True

            Case Else
                ' Any other property name returns False, so unmatched names are reported as not
                ' handled.
                Return False

        End Select

    End Function

#End Region

    ''' <summary>
    ''' An apply command whose enabled state follows the model rather than a command parameter.
    ''' </summary>
    Public Class AssignCommandDelegate
        Inherits ViewModelBase.DelegateCommand

        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            ' Enabled only when the shared unlocked flag is set and at least one frame object is
            ' selected; the parameter is ignored.
            Return ViewModelBase.ModelIsUnlockedShared AndAlso SAPData.NumberSelectedFrameObjects > 0
        End Function
    End Class

    ''' <summary>
    ''' The description attribute used on eFireproofingType members. It passes the text to its base
    ''' class and reports this view model as its owning type.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(AssignLoadsFrameFireproofingViewModel)
            End Get
        End Property
    End Class

End Class
End Namespace
