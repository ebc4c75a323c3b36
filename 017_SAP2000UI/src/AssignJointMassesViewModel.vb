' Backs the Assign Joint Masses form. It collects six mass components for the selected point
' objects in one of three forms (mass, weight, or volume plus material), along with a coordinate
' system and an add/replace/delete option, and passes them to
' CallBackDefinitions.AssignJointMasses. Construction restores the last-used choices from
' class-level Shared fields, fills the coordinate-system and material lists from SAPData, builds
' the view, and subscribes to model events that rebuild those lists. Choosing a coordinate system
' runs CSysWasChanged, which resolves the name to an index and relabels the six direction
' captions. Apply validates the view, copies the instance state into the Shared fields, and then
' reads the values back from them, so what is applied is exactly what the next form remembers.
Imports System.Windows.Controls
Imports System.Windows.Input
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase
Imports ZENLELIX.Core.UI.ViewModelBase.cValueBase
Imports ZENLELIX.ZenvoTia


Namespace SAP2000UI
''' <summary>
''' One instance per open form. Per-form state lives in the underscore fields; the Shared Saved*
''' fields carry choices from one activation to the next. Consumers bind to the properties, and the
''' base class calls the overridden hooks for units, apply, saving and text-box setup.
''' </summary>
Public Class AssignJointMassesViewModel
    Inherits ViewModelBaseAssign

#Region " Type Definitions "
    ''' <summary>
    ''' The numeric values start at 1 and are passed unchanged to AssignJointMasses as its mass-type
    ''' argument, so reordering or renumbering the members changes what the model receives.
    ''' </summary>
    Public Enum eMassType
        AsMass = 1
        AsWeight
        AsVolumeAndMatProp
    End Enum
    ''' <summary>
    ''' Chosen in CSysWasChanged from the resolved index: -1 gives IsLocal, 1 gives IsGlobal, and
    ''' any other index gives IsOther. Only the six direction captions read it.
    ''' </summary>
    Public Enum eCSysType
        IsLocal = 1
        IsGlobal
        IsOther
    End Enum
#End Region

#Region " Class Data "
    'Form specific:
    Private _MassType As eMassType
    ''' <summary>
    ''' Resolved coordinate-system index. -1 means the Local entry; otherwise it is the value
    ''' returned by CallBackDefinitions.GetIndex for the selected name.
    ''' </summary>
    Private _CSys As Integer
    ''' <summary>
    ''' Each of the three mass types has its own group of six values (U1 to R3), so switching
    ''' MassType keeps the entries of the other groups intact until Apply picks one group.
    ''' </summary>
    Private _U1Mass As cValueDouble
    Private _U2Mass As cValueDouble
    Private _U3Mass As cValueDouble
    Private _R1Mass As cValueDouble
    Private _R2Mass As cValueDouble
    Private _R3Mass As cValueDouble
    Private _U1Weight As cValueDouble
    Private _U2Weight As cValueDouble
    Private _U3Weight As cValueDouble
    Private _R1Weight As cValueDouble
    Private _R2Weight As cValueDouble
    Private _R3Weight As cValueDouble
    Private _U1Volume As cValueDouble
    Private _U2Volume As cValueDouble
    Private _U3Volume As cValueDouble
    Private _R1Volume As cValueDouble
    Private _R2Volume As cValueDouble
    Private _R3Volume As cValueDouble
    Private _ApplyOption As eApplyOption

    ''' <summary>
    ''' Display list: the Local entry plus every alive coordinate system, sorted. Rebuilt in
    ''' UpdateCSysNameList and exposed only as a copy.
    ''' </summary>
    Private _CSysNameList As New List(Of String)
    Private _CSysIndexList As Integer()
    Private _SelectedCSysName As String
    Private _CSysType As eCSysType

    ''' <summary>
    ''' Display list of alive material names, sorted. Rebuilt in UpdateMaterialNameList; Apply
    ''' resolves the selected name back to an index only for the volume mass type.
    ''' </summary>
    Private _MaterialNameList As New List(Of String)
    Private _MaterialIndexList As Integer()
    Private _SelectedMaterialName As String

    'Saved shared data:
    'These values are "remembered" from one activation to the next.
    'This collection of shared data is specific to this form.
    'No other code can access these shared values except the instances of this form.
    Private Shared SavedMassType As eMassType = eMassType.AsMass
    ''' <summary>
    ''' -1 makes a first-ever activation start on the Local coordinate system.
    ''' </summary>
    Private Shared SavedCSys As Integer = -1
    Private Shared SavedU1Mass As Double = 0
    Private Shared SavedU2Mass As Double = 0
    Private Shared SavedU3Mass As Double = 0
    Private Shared SavedR1Mass As Double = 0
    Private Shared SavedR2Mass As Double = 0
    Private Shared SavedR3Mass As Double = 0
    Private Shared SavedU1Weight As Double = 0
    Private Shared SavedU2Weight As Double = 0
    Private Shared SavedU3Weight As Double = 0
    Private Shared SavedR1Weight As Double = 0
    Private Shared SavedR2Weight As Double = 0
    Private Shared SavedR3Weight As Double = 0
    Private Shared SavedU1Volume As Double = 0
    Private Shared SavedU2Volume As Double = 0
    Private Shared SavedU3Volume As Double = 0
    Private Shared SavedR1Volume As Double = 0
    Private Shared SavedR2Volume As Double = 0
    Private Shared SavedR3Volume As Double = 0
    ''' <summary>
    ''' An empty value means no material has been remembered yet, so UpdateMaterialNameList skips it
    ''' and falls back to the first listed material.
    ''' </summary>
    Private Shared SavedSelectedMaterialName As String = ""
    Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace

    ''' <summary>
    ''' Name of the pseudo-entry for joint local axes. CSysWasChanged matches it case-insensitively
    ''' and maps it to index -1, and UpdateCSysNameList adds it ahead of the real systems.
    ''' </summary>
    Private _LocalText As String
#End Region

#Region " Constructors and private Initialize method "
    ''' <summary>
    ''' The parameterless form passes eViewAction.Unknown to the base; both constructors share
    ''' DoNewActions so initialisation happens in one place.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.Unknown)
        DoNewActions()
    End Sub
    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub
    ''' <summary>
    ''' Order matters here. Saved values are restored first, the coordinate-system index is resolved
    ''' and captions set, the lists are filled, and only then is the view created, so bindings see
    ''' populated lists. Event handlers are attached last, after the lists they rebuild already
    ''' exist.
    ''' </summary>
    Private Sub DoNewActions()
        _LocalText = "Local"
        ' Get any shared data that is already running.
        ' Saved shared data is updated when saveSharedData is called.
        _MassType = SavedMassType
        _CSys = SavedCSys
        ' Guarded lookup: the saved index is used only if it is in range and that system is still
        ' alive. This keeps a deleted or out-of-range system from indexing SAPData.CoordSystem.
        If _CSys > 0 AndAlso _CSys <= SAPData.NumberCoordSystems AndAlso SAPData.CoordSystem(_CSys).alive Then
            _SelectedCSysName = SAPData.CoordSystem(_CSys).csname
        End If
        ' Covers both a saved index of -1 and a saved system that no longer exists: either way the
        ' form starts on Local.
        If _SelectedCSysName = "" Then
            _SelectedCSysName = _LocalText
        End If
        _ApplyOption = SavedApplyOption
        ' Do the rest of the data.
        CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)
        CSysWasChanged()
        Dim initialCSysName As String = _LocalText
        ' Repeats the range and alive test against the refreshed table. If it fails,
        ' initialCSysName stays Local, and UpdateCSysNameList falls back to its first entry for
        ' any name not in the list.
        If _CSys > 0 AndAlso _CSys <= SAPData.NumberCoordSystems AndAlso SAPData.CoordSystem(_CSys).alive Then
            initialCSysName = SAPData.CoordSystem(_CSys).csname
        End If
        UpdateCSysNameList(initialCSysName)
        ' Called with no name, so the material selection comes from SavedSelectedMaterialName when
        ' that material is still present.
        UpdateMaterialNameList()
        CreateView(ViewEnum.AssignJointMasses, Nothing)
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        AddHandler Events.MaterialsChanged, AddressOf MaterialsChanged
    End Sub
#End Region

#Region " Public Properties "
    ''' <summary>
    ''' Besides storing the value, the setter notifies the three radio-button booleans derived from
    ''' it. It also notifies the Define Materials command, whose enabled state depends on the mass
    ''' type: a new command instance captured with the new type is built on the next read.
    ''' </summary>
    Public Property MassType() As eMassType
        Get
            Return _MassType
        End Get
        Set(value As eMassType)
            _MassType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.MassType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.MassTypeMassSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.MassTypeWeightSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.MassTypeVolumeSelected))
            DefineMaterialsCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.DefineMaterialsCommand))

        End Set
    End Property
    ''' <summary>
    ''' Returns a fresh copy on every read. The view cannot alter the internal list, and each change
    ''' notification hands the binding a new list object.
    ''' </summary>
    Public ReadOnly Property CSysNameList() As List(Of String)
        Get
            Dim result As New List(Of String)
            Dim i As Integer
            For i = 0 To _CSysNameList.Count - 1
                result.Add(_CSysNameList(i))
            Next
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Setting the name re-runs CSysWasChanged, which recomputes _CSys and _CSysType and raises
    ''' change notifications for the six direction captions.
    ''' </summary>
    Public Property SelectedCSysName() As String
        Get
            Return _SelectedCSysName
        End Get
        Set(ByVal value As String)
            _SelectedCSysName = value
            CSysWasChanged()
        End Set
    End Property
    ''' <summary>
    ''' Same copy-on-read pattern as CSysNameList.
    ''' </summary>
    Public ReadOnly Property MaterialNameList() As List(Of String)
        Get
            Dim result As New List(Of String)
            Dim i As Integer
            For i = 0 To _MaterialNameList.Count - 1
                result.Add(_MaterialNameList(i))
            Next
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Stores the name only. It is kept across activations through SaveSharedData and turned into a
    ''' material index by Apply when the mass type is volume.
    ''' </summary>
    Public Property SelectedMaterialName() As String
        Get
            Return _SelectedMaterialName
        End Get
        Set(ByVal value As String)
            _SelectedMaterialName = value
        End Set
    End Property

    ''' <summary>
    ''' The attributes give the display unit, the converter that formats the text box, and the two
    ''' validation rules; these values are checked by ValidateView before Apply uses them. The
    ''' remaining seventeen value properties follow the same pattern with their own unit types.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Mass)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property U1Mass() As cValueDouble
        Get
            Return _U1Mass
        End Get
        Set(ByVal value As cValueDouble)
            _U1Mass = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U1Mass))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.Mass)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property U2Mass() As cValueDouble
        Get
            Return _U2Mass
        End Get
        Set(ByVal value As cValueDouble)
            _U2Mass = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U2Mass))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.Mass)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property U3Mass() As cValueDouble
        Get
            Return _U3Mass
        End Get
        Set(ByVal value As cValueDouble)
            _U3Mass = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U3Mass))
        End Set
    End Property

    ''' <summary>
    ''' Rotational components use a different unit type from the translational ones in the same
    ''' group, so each of the six fields converts on its own.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.MomentOfInertia)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property R1Mass() As cValueDouble
        Get
            Return _R1Mass
        End Get
        Set(ByVal value As cValueDouble)
            _R1Mass = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R1Mass))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.MomentOfInertia)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property R2Mass() As cValueDouble
        Get
            Return _R2Mass
        End Get
        Set(ByVal value As cValueDouble)
            _R2Mass = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R2Mass))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.MomentOfInertia)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property R3Mass() As cValueDouble
        Get
            Return _R3Mass
        End Get
        Set(ByVal value As cValueDouble)
            _R3Mass = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R3Mass))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.Weight)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property U1Weight() As cValueDouble
        Get
            Return _U1Weight
        End Get
        Set(ByVal value As cValueDouble)
            _U1Weight = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U1Weight))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.Weight)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property U2Weight() As cValueDouble
        Get
            Return _U2Weight
        End Get
        Set(ByVal value As cValueDouble)
            _U2Weight = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U2Weight))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.Weight)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property U3Weight() As cValueDouble
        Get
            Return _U3Weight
        End Get
        Set(ByVal value As cValueDouble)
            _U3Weight = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U3Weight))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.MomentOfInertiaMass)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property R1Weight() As cValueDouble
        Get
            Return _R1Weight
        End Get
        Set(ByVal value As cValueDouble)
            _R1Weight = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R1Weight))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.MomentOfInertiaMass)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property R2Weight() As cValueDouble
        Get
            Return _R2Weight
        End Get
        Set(ByVal value As cValueDouble)
            _R2Weight = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R2Weight))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.MomentOfInertiaMass)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property R3Weight() As cValueDouble
        Get
            Return _R3Weight
        End Get
        Set(ByVal value As cValueDouble)
            _R3Weight = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R3Weight))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.Length)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property U1Volume() As cValueDouble
        Get
            Return _U1Volume
        End Get
        Set(ByVal value As cValueDouble)
            _U1Volume = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U1Volume))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.Length)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property U2Volume() As cValueDouble
        Get
            Return _U2Volume
        End Get
        Set(ByVal value As cValueDouble)
            _U2Volume = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U2Volume))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.Length)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property U3Volume() As cValueDouble
        Get
            Return _U3Volume
        End Get
        Set(ByVal value As cValueDouble)
            _U3Volume = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U3Volume))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.ForcePerLength)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property R1Volume() As cValueDouble
        Get
            Return _R1Volume
        End Get
        Set(ByVal value As cValueDouble)
            _R1Volume = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R1Volume))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.ForcePerLength)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property R2Volume() As cValueDouble
        Get
            Return _R2Volume
        End Get
        Set(ByVal value As cValueDouble)
            _R2Volume = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R2Volume))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.ForcePerLength)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))> _
    Public Property R3Volume() As cValueDouble
        Get
            Return _R3Volume
        End Get
        Set(ByVal value As cValueDouble)
            _R3Volume = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R3Volume))
        End Set
    End Property

    ''' <summary>
    ''' Also notifies DeleteOptionNotSelected, because that flag is derived from this value.
    ''' </summary>
    Public Property ApplyOption() As eApplyOption
        Get
            Return _ApplyOption
        End Get
        Set(ByVal value As eApplyOption)
            _ApplyOption = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.ApplyOption))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.DeleteOptionNotSelected))
        End Set
    End Property

    ' ICommands that map to methods
    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            ' Each read builds a new command around Apply, and its CanExecute checks the model's
            ' live state rather than stored fields.
            Return New AssignCommandDelegate(AddressOf Apply)
        End Get
    End Property
    Public ReadOnly Property DefineMaterialsCommand() As DefineMaterialsCommandDelegate
        Get
            ' The current mass type is copied into the command when it is built, so a command
            ' object read before a MassType change keeps the old type.
            Return New DefineMaterialsCommandDelegate(AddressOf DefineMaterials, _MassType)
        End Get
    End Property
    Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first translational direction, chosen by _CSysType. For example, Local gives
    ''' "Translation 1", index 1 gives "Translation Global X", and any other system such as index 3
    ''' gives "Translation X". U2, U3 and R1 to R3 follow the same three-way pattern.
    ''' </summary>
    Public ReadOnly Property U1Text() As String
        Get
            Select Case _CSysType
                Case eCSysType.IsLocal
                    Return GetTranslation("Translation 1")
                Case eCSysType.IsGlobal
                    Return GetTranslation("Translation Global X")
                Case Else
                    Return GetTranslation("Translation X")
            End Select
        End Get
    End Property
    Public ReadOnly Property U2Text() As String
        Get
            Select Case _CSysType
                Case eCSysType.IsLocal
                    Return GetTranslation("Translation 2")
                Case eCSysType.IsGlobal
                    Return GetTranslation("Translation Global Y")
                Case Else
                    Return GetTranslation("Translation Y")
            End Select
        End Get
    End Property
    Public ReadOnly Property U3Text() As String
        Get
            Select Case _CSysType
                Case eCSysType.IsLocal
                    Return GetTranslation("Translation 3")
                Case eCSysType.IsGlobal
                    Return GetTranslation("Translation Global Z")
                Case Else
                    Return GetTranslation("Translation Z")
            End Select
        End Get
    End Property
    Public ReadOnly Property R1Text() As String
        Get
            Select Case _CSysType
                Case eCSysType.IsLocal
                    Return GetTranslation("Rotation about 1")
                Case eCSysType.IsGlobal
                    Return GetTranslation("Rotation about Global X")
                Case Else
                    Return GetTranslation("Rotation about X")
            End Select
        End Get
    End Property
    Public ReadOnly Property R2Text() As String
        Get
            Select Case _CSysType
                Case eCSysType.IsLocal
                    Return GetTranslation("Rotation about 2")
                Case eCSysType.IsGlobal
                    Return GetTranslation("Rotation about Global Y")
                Case Else
                    Return GetTranslation("Rotation about Y")
            End Select
        End Get
    End Property
    Public ReadOnly Property R3Text() As String
        Get
            Select Case _CSysType
                Case eCSysType.IsLocal
                    Return GetTranslation("Rotation about 3")
                Case eCSysType.IsGlobal
                    Return GetTranslation("Rotation about Global Z")
                Case Else
                    Return GetTranslation("Rotation about Z")
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The three MassType booleans are mutually exclusive, so exactly one is True for any of the
    ''' three enum values. Each is notified whenever MassType changes or the form is reset.
    ''' </summary>
    Public ReadOnly Property MassTypeMassSelected As Boolean
        Get
            Return (_MassType = eMassType.AsMass)
        End Get
    End Property

    Public ReadOnly Property MassTypeWeightSelected As Boolean
        Get
            Return (_MassType = eMassType.AsWeight)
        End Get
    End Property

    Public ReadOnly Property MassTypeVolumeSelected As Boolean
        Get
            Return (_MassType = eMassType.AsVolumeAndMatProp)
        End Get
    End Property
    ''' <summary>
    ''' True for Add and Replace, False for Delete. Both ApplyOption's setter and the reset raise
    ''' it.
    ''' </summary>
    Public ReadOnly Property DeleteOptionNotSelected As Boolean
        Get
            Return Not (ApplyOption = eApplyOption.Delete)
        End Get
    End Property
#End Region

    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            ' Fixed key for this form; the GetTranslation strings below are plain English lookup
            ' texts.
            Return "AssignJointMasses"
        End Get
    End Property

#Region " Language support "
    ''' <summary>
    ''' Each txt property returns the translation of its caption at read time.
    ''' </summary>
    Public ReadOnly Property txtAssignJointMasses() As String
        Get
            Return GetTranslation("Assign Joint Masses")
        End Get
    End Property
    Public ReadOnly Property txtSpecifyJointMass As String
        Get
            Return GetTranslation("Specify Joint Mass")
        End Get
    End Property
    Public ReadOnly Property txtAsMass As String
        Get
            Return GetTranslation("As Mass")
        End Get
    End Property
    Public ReadOnly Property txtAsWeight As String
        Get
            Return GetTranslation("As Weight")
        End Get
    End Property
    Public ReadOnly Property txtAsVolumeandMaterialProperty As String
        Get
            Return GetTranslation("As Volume and Material Property")
        End Get
    End Property
    Public ReadOnly Property txtMaterial As String
        Get
            Return GetTranslation("Material")
        End Get
    End Property
    Public ReadOnly Property txtMassCoordinateSystem As String
        Get
            Return GetTranslation("Mass Coordinate System")
        End Get
    End Property
    Public ReadOnly Property txtDirection As String
        Get
            Return GetTranslation("Direction")
        End Get
    End Property
    Public ReadOnly Property txtMass As String
        Get
            Return GetTranslation("Mass")
        End Get
    End Property
    Public ReadOnly Property txtMassMomentofInertia As String
        Get
            Return GetTranslation("Mass Moment of Inertia")
        End Get
    End Property
    Public ReadOnly Property txtAddtoExistingMasses As String
        Get
            Return GetTranslation("Add to Existing Masses")
        End Get
    End Property
    Public ReadOnly Property txtReplaceExistingMasses As String
        Get
            Return GetTranslation("Replace Existing Masses")
        End Get
    End Property
    Public ReadOnly Property txtDeleteExistingMasses As String
        Get
            Return GetTranslation("Delete Existing Masses")
        End Get
    End Property
#End Region

#Region " Context-sensitive Help Topic property "
    ''' <summary>
    ''' Both help-topic overrides return the topic named for the joint-mass assignment menu page.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.pgrReference_Menu_Assign_Joint_Load_Masses
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.pgrReference_Menu_Assign_Joint_Load_Masses
        End Get
    End Property
#End Region

#Region " Custom ICommand classes "
    ''' <summary>
    ''' Enables Apply only while ModelIsUnlockedShared is true and at least one point object is
    ''' selected, both read at the moment CanExecute is queried.
    ''' </summary>
    Public Class AssignCommandDelegate
        Inherits DelegateCommand

        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedPointObjects > 0
        End Function
    End Class

    ''' <summary>
    ''' Enabled only when the model is unlocked and the mass type captured at construction is
    ''' volume-and-material, since that is the only mode that uses a material.
    ''' </summary>
    Public Class DefineMaterialsCommandDelegate
        Inherits DelegateCommand

        ''' <summary>
        ''' Snapshot of the form's mass type, taken when the command property was read.
        ''' </summary>
        Private m_MassType As eMassType

        Public Sub New(ByVal action As Action, massType As eMassType)
            MyBase.New(action)
            m_MassType = massType
        End Sub

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return ModelIsUnlockedShared AndAlso m_MassType = eMassType.AsVolumeAndMatProp
        End Function
    End Class
#End Region


    ''' <summary>
    ''' Raises a change notification for each of the eighteen numeric values so that bound text
    ''' boxes redraw in the new display units. The three non-numeric settings need no refresh.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        ' Floats
        OnPropertyChanged(U1Mass)
        OnPropertyChanged(U2Mass)
        OnPropertyChanged(U3Mass)
        OnPropertyChanged(R1Mass)
        OnPropertyChanged(R2Mass)
        OnPropertyChanged(R3Mass)
        OnPropertyChanged(U1Weight)
        OnPropertyChanged(U2Weight)
        OnPropertyChanged(U3Weight)
        OnPropertyChanged(R1Weight)
        OnPropertyChanged(R2Weight)
        OnPropertyChanged(R3Weight)
        OnPropertyChanged(U1Volume)
        OnPropertyChanged(U2Volume)
        OnPropertyChanged(U3Volume)
        OnPropertyChanged(R1Volume)
        OnPropertyChanged(R2Volume)
        OnPropertyChanged(R3Volume)
    End Sub

    ''' <summary>
    ''' The name comparison uses CompareMethod.Text, so "local" or "LOCAL" also selects index -1.
    ''' Any other name goes to GetIndex against the current coordinate-system count.
    ''' </summary>
    Private Sub CSysWasChanged()
        If (StrCompX(_SelectedCSysName, _LocalText, CompareMethod.Text) = 0) Then
            ' Local - ID -1
            _CSys = -1
        Else
            _CSys = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, _SelectedCSysName)
        End If
        ' Only the index matters here, not the name: whichever system resolves to 1 is labelled as
        ' global.
        If _CSys = -1 Then
            _CSysType = eCSysType.IsLocal
        ElseIf _CSys = 1 Then
            _CSysType = eCSysType.IsGlobal
        Else
            _CSysType = eCSysType.IsOther
        End If

        ' The six captions are computed properties with no setters, so they must be notified by
        ' hand after _CSysType changes.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U1Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U2Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U3Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R1Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R2Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R3Text))
    End Sub

    ''' <summary>
    ''' Passes the current selection so it survives a rebuild if that system still exists.
    ''' </summary>
    Private Sub CoordSystemsChanged()
        UpdateCSysNameList(_SelectedCSysName)
    End Sub

    ''' <summary>
    ''' Rebuilds the display list from a refreshed SAPData table and reselects desiredSelectedName,
    ''' or the first sorted entry when that name is empty or no longer listed.
    ''' </summary>
    Private Sub UpdateCSysNameList(Optional ByVal desiredSelectedName As String = "")
        ' Holds every model system name, alive or not, in model order. Its positions therefore
        ' match SAPData.CoordSystem indices minus one.
        Dim CSysNumberNameList As New List(Of String)
        _CSysNameList.Clear()
        CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)

        ' Insert Local:
        _CSysNameList.Add(_LocalText)

        Dim i As Integer
        ' Walks model indices 1 to NumberCoordSystems. Only alive systems are shown, but every
        ' name is recorded so the index mapping below stays aligned.
        For i = 1 To SAPData.NumberCoordSystems
            Dim csysName As String = SAPData.CoordSystem(i).csname
            CSysNumberNameList.Add(csysName)
            If SAPData.CoordSystem(i).alive Then
                _CSysNameList.Add(csysName)
            End If
        Next i

        ' Local is added before sorting, so it may not stay first. Fallbacks that pick entry 0
        ' take whatever the sort puts there.
        fFormBaseZero.SortListBoxLabels(_CSysNameList)
        If _CSysNameList.Count > 0 Then
            ReDim _CSysIndexList(_CSysNameList.Count - 1)
            For i = 0 To _CSysNameList.Count - 1
                ' Maps each sorted display entry to its 1-based model index. For example, if entry
                ' 1 is the second model system, then _CSysIndexList(1) is 2; the Local entry is
                ' not in the model list, so IndexOf gives -1 and it maps to 0.
                _CSysIndexList(i) = CSysNumberNameList.IndexOf(_CSysNameList(i)) + 1
            Next
        Else
            ReDim _CSysIndexList(0)
        End If

        ' If there are any coord systems in the list, select the desired one or else the first one.
        If _CSysNameList.Count > 0 Then
            ' Example: if the remembered system was deleted, it is missing from the list, so the
            ' first sorted entry is selected instead.
            If (desiredSelectedName <> "" AndAlso _CSysNameList.Contains(desiredSelectedName)) Then
                _SelectedCSysName = desiredSelectedName
            Else
                _SelectedCSysName = _CSysNameList(0)
            End If
        Else
            ' Reached only if the list is empty; the selection then becomes Nothing.
            _SelectedCSysName = Nothing
        End If
        ' _SelectedCSysName is set directly here, bypassing the setter, so CSysWasChanged is not
        ' re-run by the rebuild. The view is notified of both the selection and the list.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.SelectedCSysName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.CSysNameList))
    End Sub

    Private Sub DefineMaterials()
        ' Only opens the materials form. Any resulting change returns through the MaterialsChanged
        ' event handler attached in DoNewActions.
        CallBackDefinitions.ShowDefineMaterialsForm()
    End Sub

    Private Sub MaterialsChanged()
        UpdateMaterialNameList(_SelectedMaterialName)
    End Sub

    ''' <summary>
    ''' Same rebuild pattern as UpdateCSysNameList but with no pseudo-entry, so an empty model
    ''' leaves the list empty.
    ''' </summary>
    Private Sub UpdateMaterialNameList(Optional ByVal desiredSelectedName As String = "")
        Dim MaterialNumberNameList As New List(Of String)
        _MaterialNameList.Clear()
        CallBackDefinitions.GetMaterials(SAPData.NumberMaterials, SAPData.Material)
        ' Dead materials keep their slot in MaterialNumberNameList, so IndexOf + 1 below gives
        ' each shown name its model index.
        For i As Integer = 1 To SAPData.NumberMaterials
            Dim materialName As String = SAPData.Material(i).Name
            MaterialNumberNameList.Add(materialName)
            If SAPData.Material(i).alive Then
                _MaterialNameList.Add(materialName)
            End If
        Next i
        fFormBaseZero.SortListBoxLabels(_MaterialNameList)
        If _MaterialNameList.Count > 0 Then
            ReDim _MaterialIndexList(_MaterialNameList.Count - 1)
            For i As Integer = 0 To _MaterialNameList.Count - 1
                _MaterialIndexList(i) = MaterialNumberNameList.IndexOf(_MaterialNameList(i)) + 1
            Next
        Else
            ReDim _MaterialIndexList(0)
        End If
        ' Selection priority: the name passed in, then the remembered SavedSelectedMaterialName,
        ' then the first sorted material. Each candidate is used only if it is non-empty and still
        ' listed.
        If _MaterialNameList.Count > 0 Then
            Dim desiredSelectedNameActual As String = ""
            If (desiredSelectedName <> "" AndAlso _MaterialNameList.Contains(desiredSelectedName)) Then
                desiredSelectedNameActual = desiredSelectedName
            ElseIf (SavedSelectedMaterialName <> "" AndAlso _MaterialNameList.Contains(SavedSelectedMaterialName)) Then
                desiredSelectedNameActual = SavedSelectedMaterialName
            End If
            If (desiredSelectedNameActual <> "") Then
                _SelectedMaterialName = desiredSelectedNameActual
            Else
                ' Pick the first object name:
                _SelectedMaterialName = _MaterialNameList(0)
            End If
        Else
            ' With no alive materials the selection is Nothing; Apply then resolves that name only
            ' when the volume mass type is chosen.
            _SelectedMaterialName = Nothing
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.SelectedMaterialName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.MaterialNameList))
    End Sub

#Region " ViewModelBaseAssign class methods "
    ''' <summary>
    ''' Tells the base class how many objects this form acts on: the selected point objects.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedPointObjects
    End Function
#End Region

#Region " ICommand Handlers "
    ''' <summary>
    ''' Restores defaults in the current form only. The Shared remembered values are left untouched
    ''' until the next SaveSharedData, and the material selection is kept.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        _MassType = eMassType.AsMass
        _CSys = -1
        _SelectedCSysName = _LocalText
        ' Run after setting the name so _CSysType and the six captions match Local.
        CSysWasChanged()
        ' Writes Value on the existing value objects rather than replacing them, so no setter
        ' runs. That is why every property is notified explicitly afterwards.
        _U1Mass.Value = 0
        _U2Mass.Value = 0
        _U3Mass.Value = 0
        _R1Mass.Value = 0
        _R2Mass.Value = 0
        _R3Mass.Value = 0
        _U1Weight.Value = 0
        _U2Weight.Value = 0
        _U3Weight.Value = 0
        _R1Weight.Value = 0
        _R2Weight.Value = 0
        _R3Weight.Value = 0
        _U1Volume.Value = 0
        _U2Volume.Value = 0
        _U3Volume.Value = 0
        _R1Volume.Value = 0
        _R2Volume.Value = 0
        _R3Volume.Value = 0
        _ApplyOption = eApplyOption.Replace
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.MassType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.SelectedCSysName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U1Mass))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U2Mass))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U3Mass))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R1Mass))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R2Mass))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R3Mass))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U1Weight))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U2Weight))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U3Weight))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R1Weight))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R2Weight))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R3Weight))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U1Volume))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U2Volume))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U3Volume))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R1Volume))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R2Volume))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R3Volume))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.ApplyOption))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.MassTypeMassSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.MassTypeWeightSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.MassTypeVolumeSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.DeleteOptionNotSelected))
        ' Mass type returns to AsMass, so the Define Materials command's enabled state must be
        ' re-evaluated on a freshly built command.
        DefineMaterialsCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.DefineMaterialsCommand))

    End Sub
#End Region

#Region " Shared properties and methods for any instance of this form"

#Region " ViewModelBaseAssign class methods "
    ' Shared (static) data is grabbed from the class and then put back when instance is closed.
    ' Shared data is thus saved from one activation to the next - no matter how many instances of the form exist.
    Protected Overrides Sub SaveSharedData()
        ' Copies the numeric contents (.Value) rather than the value objects, so later edits in
        ' the form do not change the remembered values.
        SavedMassType = _MassType
        SavedCSys = _CSys
        SavedU1Mass = _U1Mass.Value
        SavedU2Mass = _U2Mass.Value
        SavedU3Mass = _U3Mass.Value
        SavedR1Mass = _R1Mass.Value
        SavedR2Mass = _R2Mass.Value
        SavedR3Mass = _R3Mass.Value
        SavedU1Weight = _U1Weight.Value
        SavedU2Weight = _U2Weight.Value
        SavedU3Weight = _U3Weight.Value
        SavedR1Weight = _R1Weight.Value
        SavedR2Weight = _R2Weight.Value
        SavedR3Weight = _R3Weight.Value
        SavedU1Volume = _U1Volume.Value
        SavedU2Volume = _U2Volume.Value
        SavedU3Volume = _U3Volume.Value
        SavedR1Volume = _R1Volume.Value
        SavedR2Volume = _R2Volume.Value
        SavedR3Volume = _R3Volume.Value
        ' The material name is saved even when the mass type is not volume, so it is offered again
        ' next time.
        SavedSelectedMaterialName = _SelectedMaterialName
        SavedApplyOption = _ApplyOption
    End Sub
#End Region

    ''' <summary>
    ''' Lets the base class prompt a refresh of Apply's enabled state, for example after the
    ''' selection changes. It raises CanExecuteChanged and re-notifies the property so the view
    ''' rereads a new command.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.ApplyCommand))
    End Sub

    ' Apply the Shared Data to the model.
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        ' With no view there is nothing to validate, so values are applied as they stand;
        ' otherwise invalid text-box input stops the assignment entirely.
        If _View Is Nothing OrElse ValidateView(_View) Then
            ' Saving first makes the Shared fields the single source for the values below and
            ' records them for the next activation.
            SaveSharedData()
            Dim M1 As eMassType = SavedMassType
            Dim CSys As Integer = SavedCSys
            Dim Mat As Integer = 0
            Dim ApplyOption As eApplyOption = SavedApplyOption
            ' Seven slots (0 to 6); slot 0 is never set. Slots 1 to 3 hold the translational
            ' values and 4 to 6 the rotational ones, in U1, U2, U3, R1, R2, R3 order.
            Dim Mass(6) As Double
            ' Only the group matching the chosen mass type is sent. For example, with AsWeight the
            ' mass and volume entries are ignored even if non-zero.
            If M1 = eMassType.AsMass Then
                Mass(1) = SavedU1Mass
                Mass(2) = SavedU2Mass
                Mass(3) = SavedU3Mass
                Mass(4) = SavedR1Mass
                Mass(5) = SavedR2Mass
                Mass(6) = SavedR3Mass
            ElseIf M1 = eMassType.AsWeight Then
                Mass(1) = SavedU1Weight
                Mass(2) = SavedU2Weight
                Mass(3) = SavedU3Weight
                Mass(4) = SavedR1Weight
                Mass(5) = SavedR2Weight
                Mass(6) = SavedR3Weight
            ElseIf M1 = eMassType.AsVolumeAndMatProp Then
                Mass(1) = SavedU1Volume
                Mass(2) = SavedU2Volume
                Mass(3) = SavedU3Volume
                Mass(4) = SavedR1Volume
                Mass(5) = SavedR2Volume
                Mass(6) = SavedR3Volume
                ' The material index is resolved only for the volume type; the other two types
                ' send Mat = 0. The name comes from the instance field, which SaveSharedData has
                ' just copied into the Shared field.
                Mat = CallBackDefinitions.GetIndex("Material", SAPData.NumberMaterials, _SelectedMaterialName)
            End If
            ' The option is passed as given, so the Delete option also sends the six values and
            ' coordinate system chosen above.
            CallBackDefinitions.AssignJointMasses(CSys, M1, Mat, Mass, ApplyOption)

        End If
    End Sub

#End Region

#Region " This controls which textbox is filled with specific validation. "
    ''' <summary>
    ''' Returns True when propertyName is one of the eighteen numeric properties and the text box
    ''' was handed to SetTextBoxDouble. It returns False for a Nothing text box or any other name,
    ''' so the caller can tell which names this form handles.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
        Dim Success As Boolean
        If (oneTextBox Is Nothing) Then Return False
        Dim thisType As Type = GetType(AssignJointMassesViewModel)
        ' Each branch passes the property name, its remembered Shared value and its backing field.
        ' When adding or renaming a value, all three must be kept in matching order here, in
        ' SaveSharedData and in ResetFormToDefaultValues.
        Select Case propertyName
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U1Mass)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U1Mass), SavedU1Mass, _U1Mass)
                Success = True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U2Mass)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U2Mass), SavedU2Mass, _U2Mass)
                Success = True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U3Mass)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U3Mass), SavedU3Mass, _U3Mass)
                Success = True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R1Mass)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R1Mass), SavedR1Mass, _R1Mass)
                Success = True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R2Mass)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R2Mass), SavedR2Mass, _R2Mass)
                Success = True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R3Mass)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R3Mass), SavedR3Mass, _R3Mass)
                Success = True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U1Weight)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U1Weight), SavedU1Weight, _U1Weight)
                Success = True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U2Weight)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U2Weight), SavedU2Weight, _U2Weight)
                Success = True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U3Weight)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U3Weight), SavedU3Weight, _U3Weight)
                Success = True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R1Weight)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R1Weight), SavedR1Weight, _R1Weight)
                Success = True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R2Weight)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R2Weight), SavedR2Weight, _R2Weight)
                Success = True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R3Weight)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R3Weight), SavedR3Weight, _R3Weight)
                Success = True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U1Volume)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U1Volume), SavedU1Volume, _U1Volume)
                Success = True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U2Volume)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U2Volume), SavedU2Volume, _U2Volume)
                Success = True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U3Volume)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.U3Volume), SavedU3Volume, _U3Volume)
                Success = True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R1Volume)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R1Volume), SavedR1Volume, _R1Volume)
                Success = True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R2Volume)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R2Volume), SavedR2Volume, _R2Volume)
                Success = True
            Case cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R3Volume)
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Function(obj As AssignJointMassesViewModel) obj.R3Volume), SavedR3Volume, _R3Volume)
                Success = True
            Case Else
                Success = False
        End Select
        Return Success

    End Function
#End Region

End Class
End Namespace
