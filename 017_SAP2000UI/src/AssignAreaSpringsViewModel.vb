' Backs a dialog that assigns springs to the faces or edges of the selected area objects. The
' form's values live in Private Shared Saved* fields, so each new instance starts from the values
' last applied. DoNewActions copies those values into instance fields, builds the lists behind the
' dropdowns, creates the view and subscribes to coordinate system and link property change events.
' The dropdown setters turn a chosen description back into its enum value. Apply validates the
' view, copies the instance state back into the shared fields, builds a TYSSpring from those
' shared values and passes it to AssignAreaSprings. SaveSharedData must run before the TYSSpring
' is built, because Apply reads only the Saved* fields.
Option Strict Off
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports CSIMDIForm.SAP2000Form
Imports CSIMDIForm
Imports System.ComponentModel.DataAnnotations
Namespace SAP2000UI
''' <summary>
''' Plugs into ViewModelBaseAssign by overriding NumberSelectedObjects, SaveSharedData, UpdateApply,
''' Apply, SetTextBox and UnitsWereChanged; the base class decides when these hooks are called.
''' </summary>
Public Class AssignAreaSpringsViewModel
    Inherits ViewModelBaseAssign
#Region " Enums"
    ''' <summary>
    ''' Description attribute used on the nested enums below; the only thing it adds is to report
    ''' this view model as its owning type to cDescriptionAttributeBase.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(AssignAreaSpringsViewModel)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' The negative values are written straight into TYSSpring.Face for the top and bottom faces;
    ''' for Edge, Apply writes the edge number into the same field instead, so Face holds -2, -1 or
    ''' an edge number.
    ''' </summary>
    Public Enum eFaceType
        <cDescription("Top")>
        Top = -2
        <cDescription("Bottom")>
        Bottom = -1
        <cDescription("Edge")>
        Edge = 0
    End Enum
    ''' <summary>
    ''' The sign gives the direction and the magnitude gives the local axis, so -2 means the
    ''' negative 2 axis; Apply writes the integer unchanged to TYSSpring.dir.
    ''' </summary>
    Public Enum eSpringLocalOneAxisDirection
        <cDescription("-3 Axis")>
        DirMinus3 = -3
        <cDescription("-2 Axis")>
        DirMinus2 = -2
        <cDescription("-1 Axis")>
        DirMinus1 = -1
        <cDescription("1 Axis")>
        DirPlus1 = 1
        <cDescription("2 Axis")>
        DirPlus2 = 2
        <cDescription("3 Axis")>
        DirPlus3 = 3
    End Enum
    ''' <summary>
    ''' Apply writes this value as an integer to TYSSpring.SpringLocalOneType; it also decides which
    ''' of the paired Selected/NotSelected flags below are true.
    ''' </summary>
    Public Enum eSpringLocalOneType
        <cDescription("Parallel to Area Local Axes")>
        ParallelToLocalAxes = 1
        <cDescription("Normal To Area Face")>
        NormalToAreaFace = 2
        <cDescription("User Defined Direction Vector")>
        UserVector = 3
    End Enum
    ''' <summary>
    ''' Chooses between the simple stiffness inputs and a link property; the setter and
    ''' txtSpringParameters both switch on it.
    ''' </summary>
    Public Enum eSpringType
        <cDescription("Simple")>
        Simple = 1
        <cDescription("Link Property")>
        LinkProperty = 2
    End Enum
    ''' <summary>
    ''' Written as an integer to TYSSpring.SimpleSpringType; its descriptions fill the simple spring
    ''' dropdown.
    ''' </summary>
    Public Enum eSimpleSpringType
        <cDescription("Tension and Compression")>
        TensionAndCompression = 1
        <cDescription("Compression Only")>
        CompressionOnly = 2
        <cDescription("Tension Only")>
        TensionOnly = 3
    End Enum
    ''' <summary>
    ''' Has no descriptions because it never reaches a dropdown; CSysWasChanged sets it only to pick
    ''' the X/Y/Z component labels.
    ''' </summary>
    Public Enum eCSysType
        IsLocal = 1
        IsGlobal = 2
        IsOther = 3
    End Enum
    ''' <summary>
    ''' Apply reduces this to a Boolean, so TYSSpring.OutWard is True only for Outward.
    ''' </summary>
    Public Enum eNormalToFaceDirectionType
        <cDescription("Inward")>
        Inward = 1
        <cDescription("Outward")>
        Outward = 2
    End Enum
#End Region
#Region " Shared Data"
    ''' <summary>
    ''' Shared by every instance of the dialog, so values applied once become the starting values
    ''' the next time the form opens; the initial values here match the ones
    ''' ResetFormToDefaultValues restores.
    ''' </summary>
    Private Shared SavedSpringType As eSpringType = eSpringType.Simple
    Private Shared SavedSimpleSpringType As eSimpleSpringType = eSimpleSpringType.TensionAndCompression
    ''' <summary>
    ''' Evaluated once, when the class is first used: 1 kN/cm if the database units are metric,
    ''' otherwise 1 kip/in, converted to database units by ForceOverLengthFactorUnitToDB.
    ''' </summary>
    Private Shared SavedSimpleSpringStiffness As Double = If(CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric(), 1.0 * cDisplayUnit.ForceOverLengthFactorUnitToDB(cUnits.eForce.kN, cUnits.eLength.cm), 1.0 * cDisplayUnit.ForceOverLengthFactorUnitToDB(cUnits.eForce.kip, cUnits.eLength.inch))
    Private Shared SavedFaceType As eFaceType = eFaceType.Top
    Private Shared SavedFaceNumber As Integer = 1
    Private Shared SavedSpringLocalOneType As eSpringLocalOneType = eSpringLocalOneType.NormalToAreaFace
    Private Shared SavedSpringLocalOneAxisDirection As eSpringLocalOneAxisDirection = eSpringLocalOneAxisDirection.DirPlus1
    Private Shared SavedNormalToFaceDirection As eNormalToFaceDirectionType = eNormalToFaceDirectionType.Inward
    ''' <summary>
    ''' -1 stands for the area local axes entry (_LocalText), not a defined coordinate system;
    ''' CSysWasChanged uses the same value.
    ''' </summary>
    Private Shared SavedCSys As Integer = -1
    Private Shared SavedVectorX As Double = 1.0
    Private Shared SavedVectorY As Double = 0.0
    Private Shared SavedVectorZ As Double = 0.0
    Private Shared SavedLinkLocal2Angle As Double = 0.0
    ''' <summary>
    ''' Stores a name rather than an index, so the selection can be found again after the link
    ''' property list is rebuilt and re-sorted.
    ''' </summary>
    Private Shared SavedSelectedLinkPropertyName As String = ""
    ''' <summary>
    ''' Replace is the default; the same value is restored by ResetFormToDefaultValues.
    ''' </summary>
    Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace
#End Region
    ''' <summary>
    ''' Text of the extra first entry in the coordinate system list that stands for the area's own
    ''' local axes; CSysWasChanged compares names to it to detect the local choice.
    ''' </summary>
    Private _LocalText As String

    ''' <summary>
    ''' Both constructors pass the view action to the base class and then run the same setup in
    ''' DoNewActions.
    ''' </summary>
    Public Sub New()
        Call MyBase.New(ZENLELIX.Core.UI.eViewAction.NotSpecified)
        DoNewActions()
    End Sub

    Public Sub New(viewAction As ZENLELIX.Core.UI.eViewAction)
        Call MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Order matters here: the enum fields and lists must be filled and the coordinate system index
    ''' worked out before CreateView builds the view that binds to them.
    ''' </summary>
    Private Sub DoNewActions()
        _LocalText = "Area Local Axes"
        _SpringType = SavedSpringType
        _SimpleSpringType = SavedSimpleSpringType
        _SelectedSimpleSpringTypeName = cEnumTypeConverter.GetEnumDescription(_SimpleSpringType)
        _FaceType = SavedFaceType
        _SelectedFaceTypeName = cEnumTypeConverter.GetEnumDescription(_FaceType)
        _SpringLocalOneType = SavedSpringLocalOneType
        _SpringLocalOneAxisDirection = SavedSpringLocalOneAxisDirection
        _SelectedSpringLocalOneAxisDirectionName = cEnumTypeConverter.GetEnumDescription(_SpringLocalOneAxisDirection)
        _NormalToFaceDirection = SavedNormalToFaceDirection
        _SelectedNormalToFaceDirectionName = cEnumTypeConverter.GetEnumDescription(_NormalToFaceDirection)
        _CSys = SavedCSys
        ' A saved index is used only if it is still in range and that coordinate system is alive;
        ' a deleted or out-of-range index leaves the name unset.
        If _CSys > 0 AndAlso _CSys <= NumberCoordSystems AndAlso CoordSystem(_CSys).alive Then
            _SelectedCSysName = CoordSystem(_CSys).csname
        End If
        ' _SelectedCSysName is still Nothing when the test above fails, and in VB Nothing = "" is
        ' True, so this falls back to the local axes entry.
        If _SelectedCSysName = "" Then
            _SelectedCSysName = _LocalText
        End If
        _SelectedLinkPropertyName = SavedSelectedLinkPropertyName
        _ApplyOption = SavedApplyOption
        ' The dropdowns hold the untranslated enum descriptions, because the Selected*Name setters
        ' convert a description back to its enum value.
        _SimpleSpringTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eSimpleSpringType.TensionAndCompression))
        _SimpleSpringTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eSimpleSpringType.CompressionOnly))
        _SimpleSpringTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eSimpleSpringType.TensionOnly))
        _FaceTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eFaceType.Top))
        _FaceTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eFaceType.Bottom))
        _FaceTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eFaceType.Edge))
        _NormalToFaceDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eNormalToFaceDirectionType.Inward))
        _NormalToFaceDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eNormalToFaceDirectionType.Outward))
        _SpringLocalOneAxisDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eSpringLocalOneAxisDirection.DirMinus3))
        _SpringLocalOneAxisDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eSpringLocalOneAxisDirection.DirMinus2))
        _SpringLocalOneAxisDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eSpringLocalOneAxisDirection.DirMinus1))
        _SpringLocalOneAxisDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eSpringLocalOneAxisDirection.DirPlus1))
        _SpringLocalOneAxisDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eSpringLocalOneAxisDirection.DirPlus2))
        _SpringLocalOneAxisDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eSpringLocalOneAxisDirection.DirPlus3))
        ' Reloads the coordinate systems so the checks below and the name list use the current
        ' model data.
        GetCoordSystems(NumberCoordSystems, CoordSystem)
        ' Works _CSys out again from the chosen name and sets the label type, so a saved index
        ' that is no longer valid becomes -1 (local).
        CSysWasChanged()
        Dim CSysNameToSelect As String = _LocalText
        If _CSys > 0 AndAlso _CSys <= NumberCoordSystems AndAlso CoordSystem(_CSys).alive Then CSysNameToSelect = CoordSystem(_CSys).csname
        UpdateCSysNameList(CSysNameToSelect)
        ' Called with no name, so the selection falls back to SavedSelectedLinkPropertyName if it
        ' still exists, otherwise the first name in sorted order.
        UpdateLinkPropertyNameList()
        ' Created only after every backing field and list above is filled, so the first binding
        ' pass sees complete data.
        CreateView(ViewEnum.AssignAreaSprings, Nothing)
        ' Rebuilds the dropdowns whenever coordinate systems or link properties are edited
        ' elsewhere, keeping the current selection when it still exists.
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        AddHandler Events.LinkPropertiesChanged, AddressOf LinkPropertiesChanged

    End Sub
#Region " Properties"
    Private _SpringType As eSpringType
    ''' <summary>
    ''' Besides the value itself, the setter raises the two visibility flags and
    ''' txtSpringParameters, whose label depends on the spring type.
    ''' </summary>
    Public Property SpringType As eSpringType
        Get
            Return _SpringType
        End Get
        Set(value As eSpringType)
            _SpringType = value
            OnPropertyChanged(Function() SpringType)
            OnPropertyChanged(Function() SpringTypeSimpleSelected)
            OnPropertyChanged(Function() SpringTypeLinkPropertySelected)
            OnPropertyChanged(Function() txtSpringParameters)
        End Set
    End Property
    Private _SimpleSpringType As eSimpleSpringType
    Private _SimpleSpringTypeNameList As New List(Of String)
    ''' <summary>
    ''' Returns a fresh copy each time, so callers cannot change the internal list and a binding
    ''' that re-reads after a change notice gets a new instance.
    ''' </summary>
    Public ReadOnly Property SimpleSpringTypeNameList As List(Of String)
        Get
            Dim returnList As New List(Of String)
            For i As Integer = 0 To _SimpleSpringTypeNameList.Count - 1
                returnList.Add(_SimpleSpringTypeNameList(i))
            Next i
            Return returnList
        End Get
    End Property

    Private _SelectedSimpleSpringTypeName As String
    Public Property SelectedSimpleSpringTypeName As String
        Get
            Return _SelectedSimpleSpringTypeName
        End Get
        Set(value As String)
            _SelectedSimpleSpringTypeName = value
            OnPropertyChanged(Function() SelectedSimpleSpringTypeName)
            ' The chosen text must match one of the eSimpleSpringType descriptions exactly; the
            ' list offers only those descriptions, so a pick from the list always maps back.
            _SimpleSpringType = CType(cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eSimpleSpringType), _SelectedSimpleSpringTypeName), eSimpleSpringType)
        End Set
    End Property
    Private _SimpleSpringStiffness As cValueDouble
    ''' <summary>
    ''' The cValueDouble is handed to SetTextBoxDouble by SetTextBox, together with
    ''' SavedSimpleSpringStiffness.
    ''' </summary>
    Public Property SimpleSpringStiffness As cValueDouble
        Get
            Return _SimpleSpringStiffness
        End Get
        Set(value As cValueDouble)
            _SimpleSpringStiffness = value
            OnPropertyChanged(Function() SimpleSpringStiffness)
        End Set
    End Property
    Private _LinkPropertyNameList As New List(Of String)
    ''' <summary>
    ''' Maps each position in the sorted name list to the 1-based NLLinkProp index of that name;
    ''' UpdateLinkPropertyNameList rebuilds it.
    ''' </summary>
    Private _LinkPropertyIndexList() As Integer
    Public ReadOnly Property LinkPropertyNameList As List(Of String)
        Get
            Dim returnList As New List(Of String)
            For i As Integer = 0 To _LinkPropertyNameList.Count - 1
                returnList.Add(_LinkPropertyNameList(i))
            Next i
            Return returnList
        End Get
    End Property
    Private _SelectedLinkPropertyName As String
    ''' <summary>
    ''' The setter raises no change notice; UpdateLinkPropertyNameList and ResetFormToDefaultValues
    ''' raise it after they assign the field directly.
    ''' </summary>
    Public Property SelectedLinkPropertyName As String
        Get
            Return _SelectedLinkPropertyName
        End Get
        Set(value As String)
            _SelectedLinkPropertyName = value
        End Set
    End Property
    Private _FaceType As eFaceType
    Private _FaceTypeNameList As New List(Of String)
    Public ReadOnly Property FaceTypeNameList As List(Of String)
        Get
            Dim returnList As New List(Of String)
            For i As Integer = 0 To _FaceTypeNameList.Count - 1
                returnList.Add(_FaceTypeNameList(i))
            Next i
            Return returnList
        End Get
    End Property
    Private _SelectedFaceTypeName As String
    Public Property SelectedFaceTypeName As String
        Get
            Return _SelectedFaceTypeName
        End Get
        Set(value As String)
            _SelectedFaceTypeName = value
            OnPropertyChanged(Function() SelectedFaceTypeName)
            ' After the enum is updated, the edge flags are raised so the view can switch between
            ' the face choices and the edge number input.
            _FaceType = CType(cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eFaceType), _SelectedFaceTypeName), eFaceType)
            OnPropertyChanged(Function() FaceTypeEdgeSelected)
            OnPropertyChanged(Function() FaceTypeEdgeNotSelected)
        End Set
    End Property
    Private _FaceNumber As cValueInteger
    ''' <summary>
    ''' Integer edge number, used only when the face type is Edge; Apply writes it to TYSSpring.Face
    ''' in place of a face code.
    ''' </summary>
    Public Property FaceNumber As cValueInteger
        Get
            Return _FaceNumber
        End Get
        Set(value As cValueInteger)
            _FaceNumber = value
            OnPropertyChanged(Function() FaceNumber)
        End Set
    End Property
    Private _NormalToFaceDirection As eNormalToFaceDirectionType
    Private _NormalToFaceDirectionNameList As New List(Of String)
    Public ReadOnly Property NormalToFaceDirectionNameList As List(Of String)
        Get
            Dim returnList As New List(Of String)
            For i As Integer = 0 To _NormalToFaceDirectionNameList.Count - 1
                returnList.Add(_NormalToFaceDirectionNameList(i))
            Next i
            Return returnList
        End Get
    End Property
    Private _SelectedNormalToFaceDirectionName As String
    Public Property SelectedNormalToFaceDirectionName As String
        Get
            Return _SelectedNormalToFaceDirectionName
        End Get
        Set(value As String)
            _SelectedNormalToFaceDirectionName = value
            OnPropertyChanged(Function() SelectedNormalToFaceDirectionName)
            ' Converts the description back the same way as the other dropdown setters.
            _NormalToFaceDirection = CType(cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eNormalToFaceDirectionType), _SelectedNormalToFaceDirectionName), eNormalToFaceDirectionType)
        End Set
    End Property
    Private _SpringLocalOneType As eSpringLocalOneType
    ''' <summary>
    ''' All six paired flags are raised, because any change of this value can switch which of the
    ''' three input groups is active.
    ''' </summary>
    Public Property SpringLocalOneType As eSpringLocalOneType
        Get
            Return _SpringLocalOneType
        End Get
        Set(value As eSpringLocalOneType)
            _SpringLocalOneType = value
            OnPropertyChanged(Function() SpringLocalOneType)
            OnPropertyChanged(Function() SpringLocalOneParallelToAxesSelected)
            OnPropertyChanged(Function() SpringLocalOneParallelToAxesNotSelected)
            OnPropertyChanged(Function() SpringLocalOneNormalToFaceSelected)
            OnPropertyChanged(Function() SpringLocalOneNormalToFaceNotSelected)
            OnPropertyChanged(Function() SpringLocalOneUserVectorSelected)
            OnPropertyChanged(Function() SpringLocalOneUserVectorNotSelected)
        End Set
    End Property
    Private _SpringLocalOneAxisDirection As eSpringLocalOneAxisDirection
    Private _SpringLocalOneAxisDirectionNameList As New List(Of String)
    Public ReadOnly Property SpringLocalOneAxisDirectionNameList As List(Of String)
        Get
            Dim returnList As New List(Of String)
            For i As Integer = 0 To _SpringLocalOneAxisDirectionNameList.Count - 1
                returnList.Add(_SpringLocalOneAxisDirectionNameList(i))
            Next i
            Return returnList
        End Get
    End Property
    Private _SelectedSpringLocalOneAxisDirectionName As String
    Public Property SelectedSpringLocalOneAxisDirectionName As String
        Get
            Return _SelectedSpringLocalOneAxisDirectionName
        End Get
        Set(value As String)
            _SelectedSpringLocalOneAxisDirectionName = value
            OnPropertyChanged(Function() SelectedSpringLocalOneAxisDirectionName)
            ' Stores the signed axis value that Apply later writes to TYSSpring.dir.
            _SpringLocalOneAxisDirection = CType(cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eSpringLocalOneAxisDirection), _SelectedSpringLocalOneAxisDirectionName), eSpringLocalOneAxisDirection)
        End Set
    End Property
    ''' <summary>
    ''' -1 means the local axes entry; any other value comes from GetIndex in CSysWasChanged.
    ''' </summary>
    Private _CSys As Integer
    Private _CSysNameList As New List(Of String)
    Public ReadOnly Property CSysNameList As List(Of String)
        Get
            Dim returnList As New List(Of String)
            For i As Integer = 0 To _CSysNameList.Count - 1
                returnList.Add(_CSysNameList(i))
            Next i
            Return returnList
        End Get
    End Property
    ''' <summary>
    ''' Same role as _LinkPropertyIndexList, for the sorted coordinate system names; the local entry
    ''' normally maps to 0.
    ''' </summary>
    Private _CSysIndexList() As Integer
    Private _SelectedCSysName As String
    Public Property SelectedCSysName As String
        Get
            Return _SelectedCSysName
        End Get
        Set(value As String)
            _SelectedCSysName = value
            ' Every new name goes through CSysWasChanged, which resolves the index and refreshes
            ' the component labels.
            CSysWasChanged()
        End Set
    End Property
    ''' <summary>
    ''' Used only to choose the wording of txtX, txtY and txtZ.
    ''' </summary>
    Private _CSysType As eCSysType
    Private _VectorX As cValueDouble
    Public Property VectorX As cValueDouble
        Get
            Return _VectorX
        End Get
        Set(value As cValueDouble)
            _VectorX = value
            OnPropertyChanged(Function() VectorX)
        End Set
    End Property
    Private _VectorY As cValueDouble
    Public Property VectorY As cValueDouble
        Get
            Return _VectorY
        End Get
        Set(value As cValueDouble)
            _VectorY = value
            OnPropertyChanged(Function() VectorY)
        End Set
    End Property
    Private _VectorZ As cValueDouble
    Public Property VectorZ As cValueDouble
        Get
            Return _VectorZ
        End Get
        Set(value As cValueDouble)
            _VectorZ = value
            OnPropertyChanged(Function() VectorZ)
        End Set
    End Property
    Private _LinkLocal2Angle As cValueDouble
    Public Property LinkLocal2Angle As cValueDouble
        Get
            Return _LinkLocal2Angle
        End Get
        Set(value As cValueDouble)
            _LinkLocal2Angle = value
            OnPropertyChanged(Function() LinkLocal2Angle)
        End Set
    End Property
    Private _ApplyOption As eApplyOption
    ''' <summary>
    ''' Also raises DeleteOptionNotSelected, since that flag is derived from this value.
    ''' </summary>
    Public Property ApplyOption As eApplyOption
        Get
            Return _ApplyOption
        End Get
        Set(value As eApplyOption)
            _ApplyOption = value
            OnPropertyChanged(Function() ApplyOption)
            OnPropertyChanged(Function() DeleteOptionNotSelected)
        End Set
    End Property
#End Region
#Region " Commands"
    ''' <summary>
    ''' A new command object is created on each read; its CanExecute reads shared state, so every
    ''' instance gives the same answer.
    ''' </summary>
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(Sub()
                                                 Call Apply()
                                             End Sub)
        End Get
    End Property
    Public Class AssignCommandDelegate
        Inherits DelegateCommand

        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub

        ''' <summary>
        ''' Apply is allowed only while the model is unlocked and at least one area object is
        ''' selected.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return ModelIsUnlockedShared AndAlso NumberSelectedAreaObjects > 0
        End Function
    End Class

    ''' <summary>
    ''' Opens the link property definition form; any edits come back through the
    ''' LinkPropertiesChanged handler.
    ''' </summary>
    Public ReadOnly Property DefineLinkPropertiesCommand As DefineLinkPropertiesCommandDelegate
        Get
            Return New DefineLinkPropertiesCommandDelegate(AddressOf DefineLinkProperties)
        End Get
    End Property
    Public Class DefineLinkPropertiesCommandDelegate
        Inherits DelegateCommand

        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub

        ''' <summary>
        ''' Needs only an unlocked model, since no area selection is involved in defining link
        ''' properties.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return ModelIsUnlockedShared
        End Function
    End Class
    ''' <summary>
    ''' Uses the plain DelegateCommand, so it has none of the lock or selection checks of the two
    ''' commands above.
    ''' </summary>
    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property
#End Region
#Region "Dependent Properties"

    ''' <summary>
    ''' The paired Selected/NotSelected flags are read from the backing fields; the setters and
    ''' ResetFormToDefaultValues must raise them by hand whenever those fields change.
    ''' </summary>
    Public ReadOnly Property SpringTypeSimpleSelected As Boolean
        Get
            Return _SpringType = eSpringType.Simple
        End Get
    End Property
    Public ReadOnly Property SpringTypeLinkPropertySelected As Boolean
        Get
            Return _SpringType = eSpringType.LinkProperty
        End Get
    End Property
    Public ReadOnly Property FaceTypeEdgeSelected As Boolean
        Get
            Return _FaceType = eFaceType.Edge
        End Get
    End Property
    Public ReadOnly Property FaceTypeEdgeNotSelected As Boolean
        Get
            Return _FaceType <> eFaceType.Edge
        End Get
    End Property
    Public ReadOnly Property SpringLocalOneParallelToAxesSelected As Boolean
        Get
            Return _SpringLocalOneType = eSpringLocalOneType.ParallelToLocalAxes
        End Get
    End Property
    Public ReadOnly Property SpringLocalOneParallelToAxesNotSelected As Boolean
        Get
            Return _SpringLocalOneType <> eSpringLocalOneType.ParallelToLocalAxes
        End Get
    End Property
    Public ReadOnly Property SpringLocalOneNormalToFaceSelected As Boolean
        Get
            Return _SpringLocalOneType = eSpringLocalOneType.NormalToAreaFace
        End Get
    End Property
    Public ReadOnly Property SpringLocalOneNormalToFaceNotSelected As Boolean
        Get
            Return _SpringLocalOneType <> eSpringLocalOneType.NormalToAreaFace
        End Get
    End Property
    Public ReadOnly Property SpringLocalOneUserVectorSelected As Boolean
        Get
            Return _SpringLocalOneType = eSpringLocalOneType.UserVector
        End Get
    End Property
    Public ReadOnly Property SpringLocalOneUserVectorNotSelected As Boolean
        Get
            Return _SpringLocalOneType <> eSpringLocalOneType.UserVector
        End Get
    End Property
    ''' <summary>
    ''' False once no live link property remains; UpdateLinkPropertyNameList raises it after each
    ''' rebuild.
    ''' </summary>
    Public ReadOnly Property LinkPropertyExists As Boolean
        Get
            Return _LinkPropertyNameList.Count > 0
        End Get
    End Property
    ''' <summary>
    ''' Reads the ApplyOption property rather than the field, but the result is the same.
    ''' </summary>
    Public ReadOnly Property DeleteOptionNotSelected As Boolean
        Get
            Return ApplyOption <> eApplyOption.Delete
        End Get
    End Property
#End Region
#Region " TranslationKey and Translations"
    ''' <summary>
    ''' Key passed to the translation lookup for this dialog's strings.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignSpringsToAreaObjectFace"
        End Get
    End Property
    Public ReadOnly Property txtAssignSpringstoAreaObjectFace As String
        Get
            Return GetTranslation("Assign Springs to Area Object Face")
        End Get
    End Property
    Public ReadOnly Property txtSpringType As String
        Get
            Return GetTranslation("Spring Type")
        End Get
    End Property
    Public ReadOnly Property txtSimple As String
        Get
            Return GetTranslation("Simple")
        End Get
    End Property
    Public ReadOnly Property txtLinkProperty As String
        Get
            Return GetTranslation("Link Property")
        End Get
    End Property
    Public ReadOnly Property txtSpringStiffnessperUnitArea As String
        Get
            Return GetTranslation("Spring Stiffness per Unit Area")
        End Get
    End Property
    Public ReadOnly Property txtSimpleSpringResists As String
        Get
            Return GetTranslation("Simple Spring Resists")
        End Get
    End Property
    Public ReadOnly Property txtLocal2AxisAnglefromDefaultOrientation As String
        Get
            Return GetTranslation("Local 2 Axis Angle from Default Orientation")
        End Get
    End Property
    Public ReadOnly Property txtSpringLocationAreaObjectFace As String
        Get
            Return GetTranslation("Spring Location (Area Object Face)")
        End Get
    End Property
    Public ReadOnly Property txtAreaObjectFace As String
        Get
            Return GetTranslation("Area Object Face")
        End Get
    End Property
    Public ReadOnly Property txtAreaObjectEdgeNumber As String
        Get
            Return GetTranslation("Area Object Edge Number")
        End Get
    End Property
    ''' <summary>
    ''' The heading for the direction group changes with the spring type: tension direction for
    ''' Simple, positive local 1-axis orientation for LinkProperty; any other value gives an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property txtSpringParameters As String
        Get
            Dim returnString As String = ""
            Select Case _SpringType
                Case eSpringType.Simple
                    returnString = GetTranslation("Spring Tension Direction")
                Case eSpringType.LinkProperty
                    returnString = GetTranslation("Spring Positive Local 1-Axis Orientation")
            End Select
            Return returnString
        End Get
    End Property
    Public ReadOnly Property txtParalleltoAreaObjectLocalAxis As String
        Get
            Return GetTranslation("Parallel to Area Object Local Axis")
        End Get
    End Property
    Public ReadOnly Property txtNormaltoSpecifiedAreaObjectFace As String
        Get
            Return GetTranslation("Normal to Specified Area Object Face")
        End Get
    End Property
    Public ReadOnly Property txtUserSpecifiedDirectionVector As String
        Get
            Return GetTranslation("User Specified Direction Vector")
        End Get
    End Property
    ''' <summary>
    ''' Example: with the local axes entry chosen, _CSysType is IsLocal and the label reads Local 1
    ''' Component; with index 1 it reads Global X Component; anything else reads X Component. txtY
    ''' and txtZ follow the same pattern.
    ''' </summary>
    Public ReadOnly Property txtX As String
        Get
            Dim returnString As String
            Select Case _CSysType
                Case eCSysType.IsLocal
                    returnString = GetTranslation("Local 1 Component")
                Case eCSysType.IsGlobal
                    returnString = GetTranslation("Global X Component")
                Case Else
                    returnString = GetTranslation("X Component")
            End Select
            Return returnString
        End Get
    End Property
    Public ReadOnly Property txtY As String
        Get
            Dim returnString As String
            Select Case _CSysType
                Case eCSysType.IsLocal
                    returnString = GetTranslation("Local 2 Component")
                Case eCSysType.IsGlobal
                    returnString = GetTranslation("Global Y Component")
                Case Else
                    returnString = GetTranslation("Y Component")
            End Select
            Return returnString
        End Get
    End Property
    Public ReadOnly Property txtZ As String
        Get
            Dim returnString As String
            Select Case _CSysType
                Case eCSysType.IsLocal
                    returnString = GetTranslation("Local 3 Component")
                Case eCSysType.IsGlobal
                    returnString = GetTranslation("Global Z Component")
                Case Else
                    returnString = GetTranslation("Z Component")
            End Select
            Return returnString
        End Get
    End Property
    Public ReadOnly Property txtAddtoExistingSprings As String
        Get
            Return GetTranslation("Add to Existing Springs")
        End Get
    End Property
    Public ReadOnly Property txtReplaceExistingSprings As String
        Get
            Return GetTranslation("Replace Existing Springs")
        End Get
    End Property
    Public ReadOnly Property txtDeleteExistingSprings As String
        Get
            Return GetTranslation("Delete Existing Springs")
        End Get
    End Property
#End Region
#Region " Help"
    ''' <summary>
    ''' Help topics opened from this dialog, one for each help system.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.frmAssignObjectSurface
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.Frame_Spring_Link_Support
        End Get
    End Property
#End Region
#Region " Change Units"
    ''' <summary>
    ''' Raises change notices for every unit-dependent value through the overload that takes the
    ''' value objects themselves, so the bound text boxes update their display.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(SimpleSpringStiffness)
        OnPropertyChanged(FaceNumber)
        OnPropertyChanged(VectorX)
        OnPropertyChanged(VectorY)
        OnPropertyChanged(VectorZ)
        OnPropertyChanged(LinkLocal2Angle)
    End Sub
#End Region
#Region " CSys "
    ''' <summary>
    ''' Works the selected name out to an index and a label type. Example: a name matching
    ''' _LocalText, ignoring case, gives -1 and IsLocal; a name GetIndex resolves to 1 gives
    ''' IsGlobal; any other result gives IsOther.
    ''' </summary>
    Private Sub CSysWasChanged()
        Dim strTmp As String
        Dim csys As Integer
        strTmp = _SelectedCSysName
        ' Text comparison ignores case, so the local entry is found however the stored name is
        ' cased.
        If StrCompX(strTmp, _LocalText, CompareMethod.Text) = 0 Then
            csys = -1
        Else
            ' Looks the name up among the model's coordinate systems by name.
            csys = GetIndex("CoordSystem", NumberCoordSystems, strTmp)
        End If
        Me._CSys = csys
        ' Index 1 is treated as the global system here; only -1 and 1 get special labels.
        If csys = -1 Then
            _CSysType = eCSysType.IsLocal
        ElseIf csys = 1 Then
            _CSysType = eCSysType.IsGlobal
        Else
            _CSysType = eCSysType.IsOther
        End If
        ' Only the component labels are raised; the name itself is raised by whoever changed it.
        OnPropertyChanged(Function() txtX)
        OnPropertyChanged(Function() txtY)
        OnPropertyChanged(Function() txtZ)
    End Sub
    ''' <summary>
    ''' Event handler that rebuilds the list and keeps the current name selected if it still exists.
    ''' </summary>
    Private Sub CoordSystemsChanged()
        UpdateCSysNameList(_SelectedCSysName)
    End Sub
    ''' <summary>
    ''' Rebuilds the coordinate system names from the model, keeps a sorted-position-to-index map,
    ''' then restores the selection. The name list holds only live systems, but the index lookup is
    ''' built over all of them.
    ''' </summary>
    Private Sub UpdateCSysNameList(Optional desiredSelectedName As String = "")
        Dim tmpCSNameList As New List(Of String)
        _CSysNameList.Clear()
        ' Reloads the array so dead and new systems are seen before the list is built.
        GetCoordSystems(NumberCoordSystems, CoordSystem)
        ' insert "local" as the first valid selection
        _CSysNameList.Add(_LocalText)
        ' tmpCSNameList keeps every system, dead or alive, in array order, so IndexOf + 1 recovers
        ' the 1-based array index even though the name list leaves some out.
        For i As Integer = 1 To NumberCoordSystems
            tmpCSNameList.Add(CoordSystem(i).csname)
            If CoordSystem(i).alive Then
                _CSysNameList.Add(CoordSystem(i).csname)
            End If
        Next
        ' Sorting reorders the names, which is why positions have to be mapped back through
        ' tmpCSNameList.
        fFormBaseZero.SortListBoxLabels(_CSysNameList)
        If _CSysNameList.Count > 0 Then
            ReDim _CSysIndexList(_CSysNameList.Count - 1)
            For i As Integer = 0 To _CSysNameList.Count - 1
                ' Example: systems GLOBAL (alive), A (dead), B (alive) give tmpCSNameList [GLOBAL,
                ' A, B]; B is found at 2 and maps to 3, and the local entry, not found, maps to -1
                ' + 1 = 0.
                _CSysIndexList(i) = tmpCSNameList.IndexOf(_CSysNameList(i)) + 1
            Next
        Else
            ReDim _CSysIndexList(0)
        End If
        'Now set the selection
        If _CSysNameList.Count > 0 Then
            ' Keeps the wanted name if it is still present, otherwise falls back to the first
            ' entry of the sorted list.
            If desiredSelectedName <> "" AndAlso _CSysNameList.Contains(desiredSelectedName) Then
                _SelectedCSysName = desiredSelectedName
            Else
                _SelectedCSysName = _CSysNameList(0)
            End If
        Else
            _SelectedCSysName = Nothing
        End If
        ' The field is assigned directly above, so both the selection and the list notices are
        ' raised here.
        OnPropertyChanged(Function() SelectedCSysName)
        OnPropertyChanged(Function() CSysNameList)
    End Sub
#End Region
#Region " Link Property "
    ''' <summary>
    ''' Opens the link property definition form; the list is not rebuilt here but by the
    ''' LinkPropertiesChanged event.
    ''' </summary>
    Private Sub DefineLinkProperties()
        ShowDefineNLLinkPropsForm()
    End Sub
    ''' <summary>
    ''' Rebuilds the list while trying to keep the current selection.
    ''' </summary>
    Private Sub LinkPropertiesChanged()
        UpdateLinkPropertyNameList(_SelectedLinkPropertyName)
    End Sub
    ''' <summary>
    ''' Same approach as UpdateCSysNameList for link properties, plus a fallback to the shared saved
    ''' name and a switch back to Simple springs when none are left.
    ''' </summary>
    Private Sub UpdateLinkPropertyNameList(Optional desiredSelectedName As String = "")
        Dim tmpLinkNameList As New List(Of String)
        _LinkPropertyNameList.Clear()
        GetNLLinkProps(NumberNLLinkProps, NLLinkProp)
        ' tmpLinkNameList keeps every property in array order so IndexOf + 1 gives the 1-based
        ' NLLinkProp index of each live, sorted name.
        For i As Integer = 1 To NumberNLLinkProps
            tmpLinkNameList.Add(NLLinkProp(i).name)
            If NLLinkProp(i).alive Then
                _LinkPropertyNameList.Add(NLLinkProp(i).name)
            End If
        Next
        fFormBaseZero.SortListBoxLabels(_LinkPropertyNameList)
        If _LinkPropertyNameList.Count > 0 Then
            ReDim _LinkPropertyIndexList(_LinkPropertyNameList.Count - 1)
            For i As Integer = 0 To _LinkPropertyNameList.Count - 1
                ' Example: properties P1 (dead) and P2 (alive) give tmpLinkNameList [P1, P2], so
                ' P2 at position 0 maps to 1 + 1 = 2.
                _LinkPropertyIndexList(i) = tmpLinkNameList.IndexOf(_LinkPropertyNameList(i)) + 1
            Next
        Else
            ReDim _LinkPropertyIndexList(0)
        End If
        'Now set the selection
        If _LinkPropertyNameList.Count > 0 Then
            Dim nameToSelect As String = ""
            ' Order of choice: the requested name, then the saved shared name, then the first
            ' sorted name; each must still be in the live list.
            If desiredSelectedName <> "" AndAlso _LinkPropertyNameList.Contains(desiredSelectedName) Then
                nameToSelect = desiredSelectedName
            ElseIf SavedSelectedLinkPropertyName <> "" AndAlso _LinkPropertyNameList.Contains(SavedSelectedLinkPropertyName) Then
                nameToSelect = SavedSelectedLinkPropertyName
            End If
            If nameToSelect <> "" Then
                _SelectedLinkPropertyName = nameToSelect
            Else
                _SelectedLinkPropertyName = _LinkPropertyNameList(0)
            End If
        Else
            ' No live link properties: the selection is cleared and a LinkProperty spring type is
            ' changed to Simple through the property setter, so its visibility notices are raised
            ' too.
            _SelectedLinkPropertyName = Nothing
            If _SpringType = eSpringType.LinkProperty Then
                SpringType = eSpringType.Simple
            End If
        End If
        ' The selection is assigned to the field directly, so its notice is raised here along with
        ' the list and LinkPropertyExists.
        OnPropertyChanged(Function() SelectedLinkPropertyName)
        OnPropertyChanged(Function() LinkPropertyNameList)
        OnPropertyChanged(Function() LinkPropertyExists)
    End Sub
#End Region
#Region " Base Class Methods"
    ''' <summary>
    ''' Count the base class checks; only area objects matter for this dialog.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return NumberSelectedAreaObjects
    End Function
    ''' <summary>
    ''' Puts the instance back to the same defaults the shared fields start with, without touching
    ''' the Saved* fields, which change only when SaveSharedData runs.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        _SpringType = eSpringType.Simple
        _SimpleSpringType = eSimpleSpringType.TensionAndCompression
        _SelectedSimpleSpringTypeName = cEnumTypeConverter.GetEnumDescription(_SimpleSpringType)
        ' Same unit choice as the shared initializer: 1 kN/cm or 1 kip/in, converted to database
        ' units.
        If CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric() Then
            _SimpleSpringStiffness.Value = 1.0 * cDisplayUnit.ForceOverLengthFactorUnitToDB(cUnits.eForce.kN, cUnits.eLength.cm)
        Else
            _SimpleSpringStiffness.Value = 1.0 * cDisplayUnit.ForceOverLengthFactorUnitToDB(cUnits.eForce.kip, cUnits.eLength.inch)
        End If
        _FaceType = eFaceType.Top
        _SelectedFaceTypeName = cEnumTypeConverter.GetEnumDescription(_FaceType)
        ' The cValue objects are changed in place through .Value, so they must already exist when
        ' a reset runs.
        _FaceNumber.Value = 1
        _SpringLocalOneType = eSpringLocalOneType.NormalToAreaFace
        _SpringLocalOneAxisDirection = eSpringLocalOneAxisDirection.DirPlus1
        _SelectedSpringLocalOneAxisDirectionName = cEnumTypeConverter.GetEnumDescription(_SpringLocalOneAxisDirection)
        _NormalToFaceDirection = eNormalToFaceDirectionType.Inward
        _SelectedNormalToFaceDirectionName = cEnumTypeConverter.GetEnumDescription(_NormalToFaceDirection)
        _CSys = -1
        _SelectedCSysName = _LocalText
        ' Resolves _CSys from the local name and updates the component labels.
        CSysWasChanged()
        _VectorX.Value = 1.0
        _VectorY.Value = 0.0
        _VectorZ.Value = 0.0
        _LinkLocal2Angle.Value = 0.0
        ' The link selection is cleared rather than reset to the first name in the list.
        _SelectedLinkPropertyName = ""
        _ApplyOption = eApplyOption.Replace
        ' Every backing field above was written directly, so each bound property and every derived
        ' flag has to be raised here.
        OnPropertyChanged(Function() SpringType)
        OnPropertyChanged(Function() SelectedSimpleSpringTypeName)
        OnPropertyChanged(Function() SimpleSpringStiffness)
        OnPropertyChanged(Function() SelectedLinkPropertyName)
        OnPropertyChanged(Function() SelectedFaceTypeName)
        OnPropertyChanged(Function() FaceNumber)
        OnPropertyChanged(Function() SpringLocalOneType)
        OnPropertyChanged(Function() SelectedSpringLocalOneAxisDirectionName)
        OnPropertyChanged(Function() SelectedNormalToFaceDirectionName)
        OnPropertyChanged(Function() SelectedCSysName)
        OnPropertyChanged(Function() VectorX)
        OnPropertyChanged(Function() VectorY)
        OnPropertyChanged(Function() VectorZ)
        OnPropertyChanged(Function() LinkLocal2Angle)
        OnPropertyChanged(Function() ApplyOption)
        OnPropertyChanged(Function() SpringTypeSimpleSelected)
        OnPropertyChanged(Function() SpringTypeLinkPropertySelected)
        OnPropertyChanged(Function() SpringLocalOneParallelToAxesSelected)
        OnPropertyChanged(Function() SpringLocalOneParallelToAxesNotSelected)
        OnPropertyChanged(Function() SpringLocalOneNormalToFaceSelected)
        OnPropertyChanged(Function() SpringLocalOneNormalToFaceNotSelected)
        OnPropertyChanged(Function() SpringLocalOneUserVectorSelected)
        OnPropertyChanged(Function() SpringLocalOneUserVectorNotSelected)
        OnPropertyChanged(Function() FaceTypeEdgeSelected)
        OnPropertyChanged(Function() FaceTypeEdgeNotSelected)
        OnPropertyChanged(Function() txtSpringParameters)
        OnPropertyChanged(Function() DeleteOptionNotSelected)
    End Sub

    ''' <summary>
    ''' Copies the instance state into the shared fields; Apply calls this first, because the spring
    ''' it builds is read from these fields.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        ' Store form data for next time
        SavedSpringType = _SpringType
        SavedSimpleSpringType = _SimpleSpringType
        SavedSimpleSpringStiffness = _SimpleSpringStiffness.Value
        SavedSpringLocalOneType = _SpringLocalOneType
        SavedFaceType = _FaceType
        SavedFaceNumber = _FaceNumber.Value
        SavedSpringLocalOneAxisDirection = _SpringLocalOneAxisDirection
        SavedNormalToFaceDirection = _NormalToFaceDirection
        SavedCSys = _CSys
        SavedVectorX = _VectorX.Value
        SavedVectorY = _VectorY.Value
        SavedVectorZ = _VectorZ.Value
        SavedLinkLocal2Angle = _LinkLocal2Angle.Value
        SavedSelectedLinkPropertyName = _SelectedLinkPropertyName
        SavedApplyOption = _ApplyOption
    End Sub
    ''' <summary>
    ''' Raises CanExecuteChanged on a new command object and then the ApplyCommand notice, so the
    ''' binding fetches the command again and checks CanExecute once more.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        'update the button
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(Function() ApplyCommand)
    End Sub
    ''' <summary>
    ''' Builds one TYSSpring from the saved values and assigns it to the selected area objects with
    ''' the chosen add, replace or delete option.
    ''' </summary>
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        ' With no view there is nothing to validate; with a view, nothing is saved or assigned
        ' unless ValidateView passes.
        If _View Is Nothing OrElse ValidateView(_View) Then
            Call SaveSharedData()
            ' Normalizes the saved copy in place and then writes the unit vector back to the
            ' fields, so the form shows what was assigned.
            NormalizeVector(SavedVectorX, SavedVectorY, SavedVectorZ)
            _VectorX.Value = SavedVectorX
            _VectorY.Value = SavedVectorY
            _VectorZ.Value = SavedVectorZ
            Dim SpringData As New TYSSpring
            SpringData.Initialize()
            SpringData.type = CType(SavedSpringType, Integer)
            SpringData.SimpleSpringType = CType(SavedSimpleSpringType, Integer)
            SpringData.s = SavedSimpleSpringStiffness
            ' The link property is resolved by name at apply time, so it stays correct after the
            ' list has been re-sorted.
            SpringData.LinkProp = GetIndex("NLLinkProp", NumberNLLinkProps, SavedSelectedLinkPropertyName)
            ' Top and Bottom write their negative codes; Edge writes the edge number to the same
            ' Face field.
            Select Case SavedFaceType
                Case eFaceType.Top
                    SpringData.Face = CType(eFaceType.Top, Integer)
                Case eFaceType.Bottom
                    SpringData.Face = CType(eFaceType.Bottom, Integer)
                Case eFaceType.Edge
                    SpringData.Face = SavedFaceNumber
            End Select
            SpringData.SpringLocalOneType = CType(SavedSpringLocalOneType, Integer)
            SpringData.dir = CType(SavedSpringLocalOneAxisDirection, Integer)
            ' Converts the two-way choice into the Boolean TYSSpring expects.
            SpringData.OutWard = SavedNormalToFaceDirection = eNormalToFaceDirectionType.Outward
            SpringData.csys = SavedCSys
            SpringData.vecx = SavedVectorX
            SpringData.vecy = SavedVectorY
            SpringData.vecz = SavedVectorZ
            SpringData.Ang = SavedLinkLocal2Angle
            AssignAreaSprings(SpringData, SavedApplyOption)
            ' The vector notices are raised only when Apply is not run from OK.
            If fromOK = False Then
                OnPropertyChanged(Function() VectorX)
                OnPropertyChanged(Function() VectorY)
                OnPropertyChanged(Function() VectorZ)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Makes the vector unit length in place. Example: (3, 0, 4) has length 5 and becomes (0.6, 0,
    ''' 0.8).
    ''' </summary>
    Private Sub NormalizeVector(ByRef vecx As Double, ByRef vecy As Double, ByRef vecz As Double)
        ' A vector whose three components are all below 1e-20 in size is replaced by (1, 0, 0),
        ' which also avoids dividing by a zero length below.
        If Math.Abs(vecx) < 1.0E-20 And Math.Abs(vecy) < 1.0E-20 And Math.Abs(vecz) < 1.0E-20 Then
            vecx = 1.0
            vecy = 0
            vecz = 0
            Return
        End If
        ' Reached only when at least one component passed the test above, so the length is not
        ' zero.
        Dim Vlength As Double = Math.Sqrt(vecx ^ 2 + vecy ^ 2 + vecz ^ 2)
        vecx = vecx / Vlength
        vecy = vecy / Vlength
        vecz = vecz / Vlength
    End Sub
    ''' <summary>
    ''' Binds a text box to one input by property name; returns True when the name is handled here
    ''' and False otherwise, including when the text box is Nothing.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
        'this should be overridden in the class for a form only
        If oneTextBox Is Nothing Then Return False
        ' Each case names the TYSSpring member that matches the input, read from a lambda through
        ' cReflectionHelper rather than typed as a string.
        Dim objectType As Type = GetType(TYSSpring)
        Select Case propertyName
            Case "SimpleSpringStiffness"
                ' Passes the shared saved value and the instance cValueDouble together, so the box
                ' is tied to both the remembered value and the field Apply reads.
                Call SetTextBoxDouble(oneTextBox, propertyName, objectType, cReflectionHelper.GetPropertyName(Function(obj As TYSSpring) obj.s), SavedSimpleSpringStiffness, _SimpleSpringStiffness)
                Return True
            Case "FaceNumber"
                ' The edge number uses the integer variant and is paired with TYSSpring.Face, the
                ' field Apply writes it to.
                Call SetTextBoxInteger(oneTextBox, propertyName, objectType, cReflectionHelper.GetPropertyName(Function(obj As TYSSpring) obj.Face), SavedFaceNumber, _FaceNumber)
                Return True
            Case "VectorX"
                Call SetTextBoxDouble(oneTextBox, propertyName, objectType, cReflectionHelper.GetPropertyName(Function(obj As TYSSpring) obj.vecx), SavedVectorX, _VectorX)
                Return True
            Case "VectorY"
                Call SetTextBoxDouble(oneTextBox, propertyName, objectType, cReflectionHelper.GetPropertyName(Function(obj As TYSSpring) obj.vecy), SavedVectorY, _VectorY)
                Return True
            Case "VectorZ"
                Call SetTextBoxDouble(oneTextBox, propertyName, objectType, cReflectionHelper.GetPropertyName(Function(obj As TYSSpring) obj.vecz), SavedVectorZ, _VectorZ)
                Return True
            Case "LinkLocal2Angle"
                Call SetTextBoxDouble(oneTextBox, propertyName, objectType, cReflectionHelper.GetPropertyName(Function(obj As TYSSpring) obj.Ang), SavedLinkLocal2Angle, _LinkLocal2Angle)
                Return True
            ' Names not handled here return False, leaving the caller to deal with them.
            Case Else
                Return False
        End Select
    End Function
#End Region
End Class
End Namespace
