' Backs a dialog that selects or deselects line objects by their orientation: lines parallel, or
' not parallel, to chosen coordinate axes and planes, to chosen line objects or to chosen area
' objects, within a default or user-given tolerance angle. Each instance works on its own fields,
' which start from Shared "Saved" copies and are written back by SaveSharedData, so a new dialog
' reopens with the last choices used. The coordinate system, line object and area object name
' lists are filled through host callbacks into SAPData, filtered to live entries and sorted. After
' the view is created, its two list boxes are looked up, and their selection events refresh the
' count text and the Select/Deselect commands. Whether those commands are enabled is decided by
' OKToEnableSelect and re-checked through SetSelectButtonsEnabled after every change that affects
' it.
Option Strict On
Option Explicit On

Imports SAP2000UI.SAPSharedStructures
Imports System.Runtime.InteropServices.Marshal
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase
Imports System.Windows.Media
Imports System.ComponentModel
Imports System.Windows.Controls

Namespace SAP2000UI

''' <summary>
''' View model for the lines-parallel selection dialog; the select and deselect flow itself comes
''' from ViewModelBaseSelect, which ends in the SelectNow override further down.
''' </summary>
Public Class SelectLinesParallelToViewModel
    Inherits ViewModelBaseSelect

    ''' <summary>
    ''' The parameterless form passes eViewAction.NotSpecified; otherwise it does the same setup as
    ''' the other constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.NotSpecified)

        DoNewActions()
    End Sub

    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)

        DoNewActions()
    End Sub

    ''' <summary>
    ''' Shared setup for both constructors. The order matters: fields come from the Saved copies,
    ''' then the name lists are filled, then the view is created, and only after that can the list
    ''' boxes be looked up, because Me.View exists only once CreateView has run. _UserAngle is not
    ''' restored here; the saved angle reaches its text box through SetTextBox.
    ''' </summary>
    Private Sub DoNewActions()
        _SelectedCoordSystemName = SavedSelectedCoordSystemName
        _ParallelOption = SavedParallelOption
        _LineCompareOption = SavedLineCompareOption
        _ToleranceAngleOption = SavedToleranceAngleOption

        _XAxis = SavedXAxis
        _YAxis = SavedYAxis
        _ZAxis = SavedZAxis
        _XYPlane = SavedXYPlane
        _XZPlane = SavedXZPlane
        _YZPlane = SavedYZPlane

        ' No desired name is passed, so the saved coordinate system name is used when it is still
        ' listed, then "Global", then the first sorted entry.
        UpdateCoordSystemNameList()
        ' On this first call the list box fields are still Nothing, so the selection clearing
        ' inside these update methods is skipped and only the name lists are filled.
        UpdateLineObjectNameList()
        UpdateAreaObjectNameList()
        CreateView(ViewEnum.SelectLineParallelToCoordinateAxes, Nothing)

        ' Keeps the coordinate system list current while the dialog is open; the handler keeps the
        ' present choice when that system still exists.
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged

        ' The list box named lstLineObject is looked up in the view. If it isn't found the field
        ' stays Nothing, no handler is attached, and the count text and enabling rule treat the
        ' list as having zero selected items.
        EnumVisualForListBox(CType(Me.View, Visual), "lstLineObject", _LineObjectListBox)
        If _LineObjectListBox IsNot Nothing Then AddHandler _LineObjectListBox.SelectionChanged, AddressOf LineObjectListBox_SelectionChanged
        EnumVisualForListBox(CType(Me.View, Visual), "lstAreaObject", _AreaObjectListBox)
        If _AreaObjectListBox IsNot Nothing Then AddHandler _AreaObjectListBox.SelectionChanged, AddressOf AreaObjectListBox_SelectionChanged
    End Sub

    'SelectThisTypeOfObject Region*********************************************************************************
    Public ReadOnly Property CoordSystemNameList() As List(Of String)
        Get
            ' Returns a new copy on every read, so the view cannot change the internal list, and
            ' each PropertyChanged for this name hands the binding a fresh list object.
            Dim localList As New List(Of String)
            For i As Integer = 0 To _CoordSystemNameList.Count - 1
                localList.Add(_CoordSystemNameList(i))
            Next
            Return localList
        End Get
    End Property 'CoordSystemNameList

    ''' <summary>
    ''' The setter stores any string without checking it against CoordSystemNameList;
    ''' UpdateCoordSystemNameList is what keeps the value one of the listed names.
    ''' </summary>
    Public Property SelectedCoordSystemName() As String
        Get
            Return _SelectedCoordSystemName
        End Get
        Set(ByVal Value As String)
            Me._SelectedCoordSystemName = Value
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, String)(Function(obj) obj.SelectedCoordSystemName))
        End Set
    End Property 'SelectedCoordSystemName

    ''' <summary>
    ''' Same copy-on-read pattern as CoordSystemNameList; the internal list holds only live line
    ''' objects of LineType 0, in sorted order.
    ''' </summary>
    Public ReadOnly Property LineObjectNameList() As List(Of String)
        Get
            Dim localList As New List(Of String)
            For i As Integer = 0 To _LineObjectNameList.Count - 1
                localList.Add(_LineObjectNameList(i))
            Next
            Return localList
        End Get
    End Property 'LineObjectNameList

    ''' <summary>
    ''' Copy of the sorted names of live area objects, rebuilt by UpdateAreaObjectNameList.
    ''' </summary>
    Public ReadOnly Property AreaObjectNameList() As List(Of String)
        Get
            Dim localList As New List(Of String)
            For i As Integer = 0 To _AreaObjectNameList.Count - 1
                localList.Add(_AreaObjectNameList(i))
            Next
            Return localList
        End Get
    End Property 'AreaObjectNameList

    'SelectLinesThatAre Region*************************************************************************************
    Public Enum eParallelOption
        ''' <summary>
        ''' SelectNow passes these values to the host callback through CInt, so the numbers
        ''' themselves are part of the contract and must not be renumbered.
        ''' </summary>
        IsParallel = 0
        NotParallel = 1
    End Enum  'eParallelOption

    Public Property ParallelOption() As eParallelOption
        Get
            Return _ParallelOption
        End Get
        Set(ByVal value As eParallelOption)
            Me._ParallelOption = value
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, eParallelOption)(Function(obj) obj.ParallelOption))
        End Set
    End Property 'ParallelOption

    ''' <summary>
    ''' Also passed to the callback as an integer. The choice decides which name list SelectNow
    ''' gathers and which test OKToEnableSelect applies.
    ''' </summary>
    Public Enum eLineCompareOption
        CoordAxes = 0
        LineObject = 1
        AreaObject = 2
    End Enum  'eLineCompareOption

    ''' <summary>
    ''' Apart from its own notification, the setter raises the three derived Boolean properties
    ''' computed from this field and re-checks the select buttons, because the enabling rule depends
    ''' on the chosen mode.
    ''' </summary>
    Public Property LineCompareOption() As eLineCompareOption
        Get
            Return Me._LineCompareOption
        End Get
        Set(ByVal value As eLineCompareOption)
            Me._LineCompareOption = value
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, eLineCompareOption)(Function(obj) obj.LineCompareOption))
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.LineCompareOptionCoordinateAxesSelected))
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.LineCompareOptionLineObjectSelected))
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.LineCompareOptionAreaObjectSelected))
            SetSelectButtonsEnabled()
        End Set
    End Property 'LineCompareOption

    ''' <summary>
    ''' Passed to the callback as an integer: 0 for the program default, 1 for the user angle.
    ''' </summary>
    Public Enum eToleranceAngleOption
        ProgramDefault = 0
        UserDefined = 1
    End Enum  'eToleranceAngleOption

    ''' <summary>
    ''' Raises the two derived Boolean properties. SetSelectButtonsEnabled is not called here
    ''' because OKToEnableSelect does not read the tolerance option.
    ''' </summary>
    Public Property ToleranceAngleOption() As eToleranceAngleOption
        Get
            Return _ToleranceAngleOption
        End Get
        Set(ByVal Value As eToleranceAngleOption)
            Me._ToleranceAngleOption = Value
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, eToleranceAngleOption)(Function(obj) obj.ToleranceAngleOption))
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.ToleranceAngleOptionProgramDefaultSelected))
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.ToleranceAngleOptionUserDefinedSelected))
        End Set
    End Property 'ToleranceAngleOption

    ''' <summary>
    ''' Angle-typed value shown through TextBoxUnitConverter. Its validation rules require a value
    ''' that is entered, passes the numeric check and is greater than zero; OK only closes the view
    ''' when ValidateView accepts these.
    ''' </summary>
    <UnitType(ZENLELIX.ZenvoTia.cDisplayUnit.eType.Angle), _
        MultiValueConverter(GetType(TextBoxUnitConverter)), _
        Validation(GetType(ValueMustBeInput_ValidationRule), _
                   GetType(ValueMustPassCheckNum_ValidationRule), _
                   GetType(GreaterThanZero_ValidationRule))> _
    Public Property UserAngle() As cValueDouble
        Get
            Return _UserAngle
        End Get
        Set(ByVal Value As cValueDouble)
            _UserAngle = Value
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, cValueDouble)(Function(obj) obj.UserAngle))
        End Set
    End Property 'UserAngle

    'SelectAxesAndPlanes Region************************************************************************************
    Public Property XAxis() As Boolean
        Get
            Return _XAxis
        End Get
        Set(ByVal Value As Boolean)
            ' Each of the six axis and plane setters re-checks the select buttons, since in
            ' CoordAxes mode any one flag set to True is enough to enable selection.
            _XAxis = Value
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.XAxis))
            SetSelectButtonsEnabled()
        End Set
    End Property 'XAxis

    Public Property YAxis() As Boolean
        Get
            Return _YAxis
        End Get
        Set(ByVal Value As Boolean)
            _YAxis = Value
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.YAxis))
            SetSelectButtonsEnabled()
        End Set
    End Property 'YAxis

    Public Property ZAxis() As Boolean
        Get
            Return _ZAxis
        End Get
        Set(ByVal Value As Boolean)
            _ZAxis = Value
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.ZAxis))
            SetSelectButtonsEnabled()
        End Set
    End Property 'ZAxis

    Public Property XYPlane() As Boolean
        Get
            Return _XYPlane
        End Get
        Set(ByVal Value As Boolean)
            _XYPlane = Value
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.XYPlane))
            SetSelectButtonsEnabled()
        End Set
    End Property 'XYPlane

    Public Property XZPlane() As Boolean
        Get
            Return _XZPlane
        End Get
        Set(ByVal Value As Boolean)
            _XZPlane = Value
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.XZPlane))
            SetSelectButtonsEnabled()
        End Set
    End Property 'XZPlane

    Public Property YZPlane() As Boolean
        Get
            Return _YZPlane
        End Get
        Set(ByVal Value As Boolean)
            _YZPlane = Value
            OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.YZPlane))
            SetSelectButtonsEnabled()
        End Set
    End Property 'YZPlane


    ''' <summary>
    ''' Read-only views of _LineCompareOption. They have no setter of their own, so their change
    ''' notices come from the LineCompareOption setter and from ResetFormToDefaultValues.
    ''' </summary>
    Public ReadOnly Property LineCompareOptionCoordinateAxesSelected() As Boolean
        Get
            Return _LineCompareOption = eLineCompareOption.CoordAxes
        End Get
    End Property

    Public ReadOnly Property LineCompareOptionLineObjectSelected() As Boolean
        Get
            Return _LineCompareOption = eLineCompareOption.LineObject
        End Get
    End Property

    Public ReadOnly Property LineCompareOptionAreaObjectSelected() As Boolean
        Get
            Return _LineCompareOption = eLineCompareOption.AreaObject
        End Get
    End Property

    ''' <summary>
    ''' Read-only views of _ToleranceAngleOption, raised by the ToleranceAngleOption setter and by
    ''' the reset.
    ''' </summary>
    Public ReadOnly Property ToleranceAngleOptionProgramDefaultSelected() As Boolean
        Get
            Return _ToleranceAngleOption = eToleranceAngleOption.ProgramDefault
        End Get
    End Property

    Public ReadOnly Property ToleranceAngleOptionUserDefinedSelected() As Boolean
        Get
            Return _ToleranceAngleOption = eToleranceAngleOption.UserDefined
        End Get
    End Property

    ''' <summary>
    ''' Counts the items currently selected in the line list box, or 0 when the box was not found.
    ''' For example, 3 selected items give "3" plus one space plus the translated "objects selected"
    ''' phrase. The value is refreshed on each selection change, list rebuild and reset.
    ''' </summary>
    Public ReadOnly Property LineObjectText() As String
        Get
            Dim numSelected As Integer = 0
            If _LineObjectListBox IsNot Nothing Then numSelected = _LineObjectListBox.SelectedItems.Count

            Return CStr(numSelected) & Space(1) & GetTranslation("objects selected")
        End Get
    End Property

    ''' <summary>
    ''' Same count text for the area list box, built the same way from its SelectedItems.
    ''' </summary>
    Public ReadOnly Property AreaObjectText() As String
        Get
            Dim numSelected As Integer = 0
            If _AreaObjectListBox IsNot Nothing Then numSelected = _AreaObjectListBox.SelectedItems.Count

            Return CStr(numSelected) & Space(1) & GetTranslation("objects selected")
        End Get
    End Property

    ''' <summary>
    ''' Every read builds a new DelegateCommand bound to the named method; these commands have no
    ''' enabling rule of their own.
    ''' </summary>
    Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property 'ResetFormToDefaultValuesCommand

    Public ReadOnly Property UpdateLineObjectListCommand() As DelegateCommand
        Get
            ' Rebuilds the line object list from the model on demand; this also clears the current
            ' line selection.
            Return New DelegateCommand(AddressOf UpdateLineObjectNameList)
        End Get
    End Property 'UpdateLineObjectListCommand

    Public ReadOnly Property UpdateAreaObjectListCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf UpdateAreaObjectNameList)
        End Get
    End Property 'UpdateAreaObjectListCommand

    ''' <summary>
    ''' Command whose CanExecute ignores its parameter and returns the flag captured when it was
    ''' built. Its enabled state can only change by building a new instance, which is why
    ''' SetSelectButtonsEnabled re-announces the command properties.
    ''' </summary>
    Public Class SelectNowCommandDelegate
        Inherits DelegateCommand
        Private _OKToEnable As Boolean

        Public Sub New(ByVal action As System.Action, ByVal okToEnable As Boolean)
            MyBase.New(action)
            _OKToEnable = okToEnable
        End Sub 'New

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return _OKToEnable
        End Function 'CanExecute
    End Class 'SelectNowCommandDelegate

    ''' <summary>
    ''' Select and Deselect share the same enabling rule, evaluated by OKToEnableSelect at the
    ''' moment the property is read.
    ''' </summary>
    Public ReadOnly Property SelectNowCommand() As SelectNowCommandDelegate
        Get
            Return New SelectNowCommandDelegate(AddressOf DoSelect, OKToEnableSelect())
        End Get
    End Property 'SelectNowCommand

    Public ReadOnly Property DeselectNowCommand() As SelectNowCommandDelegate
        Get
            Return New SelectNowCommandDelegate(AddressOf DoDeselect, OKToEnableSelect())
        End Get
    End Property 'DeselectNowCommand

    ''' <summary>
    ''' Key passed to the base class for this dialog's translations.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "SelectLinesParallelToCoordinateAxesOrPlane"
        End Get
    End Property 'TranslationKey

    ''' <summary>
    ''' Each txt property returns GetTranslation of its English label, so the English text doubles
    ''' as the lookup key.
    ''' </summary>
    Public ReadOnly Property txtSelectLinesParalleltoCoordinateAxesorPlane() As String
        Get
            Return GetTranslation("Select Lines Parallel to Coordinate Axes or Plane")
        End Get
    End Property 'txtSelectLinesParalleltoCoordinateAxesorPlane

    Public ReadOnly Property txtSelectThisTypeofObject() As String
        Get
            Return GetTranslation("Select This Type of Object")
        End Get
    End Property 'txtSelectThisTypeofObject

    Public ReadOnly Property txtSelectLinesThatAre() As String
        Get
            Return GetTranslation("Select Lines That Are")
        End Get
    End Property 'txtSelectLinesThatAre

    Public ReadOnly Property txtParalleltoSpecifiedItems() As String
        Get
            Return GetTranslation("Parallel to Specified Items")
        End Get
    End Property 'txtParalleltoSpecifiedItems

    Public ReadOnly Property txtNOTParalleltoSpecifiedItems() As String
        Get
            Return GetTranslation("NOT Parallel to Specified Items")
        End Get
    End Property 'txtNOTParalleltoSpecifiedItems

    Public ReadOnly Property txtCompareLineOrientationTo() As String
        Get
            Return GetTranslation("Compare Line Orientation To")
        End Get
    End Property 'txtCompareLineOrientationTo

    Public ReadOnly Property txtCoordinateAxesandPlanes() As String
        Get
            Return GetTranslation("Coordinate Axes and Planes")
        End Get
    End Property 'txtCoordinateAxesandPlanes

    Public ReadOnly Property txtLineObjects() As String
        Get
            Return GetTranslation("Line Objects")
        End Get
    End Property 'txtLineObjects

    Public ReadOnly Property txtAreaObjects() As String
        Get
            Return GetTranslation("Area Objects")
        End Get
    End Property 'txtAreaObjects

    Public ReadOnly Property txtToleranceAngle() As String
        Get
            Return GetTranslation("Tolerance Angle")
        End Get
    End Property 'txtToleranceAngle

    ''' <summary>
    ''' The 0.057 in this label is the same default used for SavedUserAngle and restored by
    ''' ResetFormToDefaultValues.
    ''' </summary>
    Public ReadOnly Property txtDefault057deg() As String
        Get
            Return GetTranslation("Default (0.057 deg)")
        End Get
    End Property 'txtDefault057deg

    Public ReadOnly Property txtUserAngle() As String
        Get
            Return GetTranslation("User Angle")
        End Get
    End Property 'txtUserAngle

    Public ReadOnly Property txtSelectAxesandPlanes() As String
        Get
            Return GetTranslation("Select Axes and Planes")
        End Get
    End Property 'txtSelectAxesandPlanes

    Public ReadOnly Property txtCoordSystem() As String
        Get
            Return GetTranslation("Coord System")
        End Get
    End Property 'txtCoordSystem

    Public ReadOnly Property txtXAxis() As String
        Get
            Return GetTranslation("X Axis")
        End Get
    End Property 'txtXAxis

    Public ReadOnly Property txtYAxis() As String
        Get
            Return GetTranslation("Y Axis")
        End Get
    End Property 'txtYAxis

    Public ReadOnly Property txtZAxis() As String
        Get
            Return GetTranslation("Z Axis")
        End Get
    End Property 'txtZAxis

    Public ReadOnly Property txtXYPlane() As String
        Get
            Return GetTranslation("XY Plane")
        End Get
    End Property 'txtXYPlane

    Public ReadOnly Property txtXZPlane() As String
        Get
            Return GetTranslation("XZ Plane")
        End Get
    End Property 'txtXZPlane

    Public ReadOnly Property txtYZPlane() As String
        Get
            Return GetTranslation("YZ Plane")
        End Get
    End Property 'txtYZPlane

    Public ReadOnly Property txtSelectOneorMoreLineObjects() As String
        Get
            Return GetTranslation("Select One or More Line Objects")
        End Get
    End Property 'txtSelectOneorMoreLineObjects

    Public ReadOnly Property txtUpdateLineObjectList() As String
        Get
            Return GetTranslation("Update Line Object List")
        End Get
    End Property 'txtUpdateLineObjectList

    Public ReadOnly Property txtSelectOneorMoreAreaObjects() As String
        Get
            Return GetTranslation("Select One or More Area Objects")
        End Get
    End Property 'txtSelectOneorMoreAreaObjects

    Public ReadOnly Property txtUpdateAreaObjectList() As String
        Get
            Return GetTranslation("Update Area Object List")
        End Get
    End Property 'txtUpdateAreaObjectList

    ''' <summary>
    ''' Description attribute whose MyType override ties each description to this view model type
    ''' for the base attribute class.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits ZENLELIX.ZenvoTia.cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub 'New

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(SelectLinesParallelToViewModel)
            End Get
        End Property 'MyType
    End Class 'cDescriptionAttribute

    ''' <summary>
    ''' Help topics the base class uses for this dialog, one for each host help system.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.SelectLinesParallelToCoordinateAxes
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.idh_SelectLinesParallelToCoordinateAxes
        End Get
    End Property

    'Private Vars***************************************************************************************************
    Private _CoordSystemNameList As New List(Of String)
    ''' <summary>
    ''' Instance copies of the user's choices; the view binds to these through the properties above,
    ''' and SaveSharedData copies them into the Shared fields.
    ''' </summary>
    Private _SelectedCoordSystemName As String
    Private _LineObjectNameList As New List(Of String)
    Private _AreaObjectNameList As New List(Of String)

    'SelectLinesThatAre Region*************************************************************************************
    Private _ParallelOption As eParallelOption
    Private _LineCompareOption As eLineCompareOption
    Private _ToleranceAngleOption As eToleranceAngleOption
    ''' <summary>
    ''' Held as a cValueDouble for unit display and validation, whereas the saved copy is a plain
    ''' Double taken from its Value.
    ''' </summary>
    Private _UserAngle As ZENLELIX.Core.UI.ViewModelBase.cValueDouble

    'SelectAxesAndPlanes Region************************************************************************************
    Private _XAxis, _YAxis, _ZAxis, _XYPlane, _XZPlane, _YZPlane As Boolean

    'Saved User Input Values***************************************************************************************
    Private Shared SavedSelectedCoordSystemName As String = ""

    'SelectLinesThatAre Region*************************************************************************************
    Private Shared SavedParallelOption As eParallelOption = eParallelOption.IsParallel
    ''' <summary>
    ''' Shared fields outlive each dialog instance and seed the next one. An empty saved coordinate
    ''' system name means no saved choice, so the list update falls back to "Global" or the first
    ''' entry.
    ''' </summary>
    Private Shared SavedLineCompareOption As eLineCompareOption = eLineCompareOption.CoordAxes
    Private Shared SavedToleranceAngleOption As eToleranceAngleOption = eToleranceAngleOption.ProgramDefault
    ''' <summary>
    ''' Stored as a plain Double; SaveSharedData copies _UserAngle.Value into it, and SelectNow
    ''' passes it to the callback.
    ''' </summary>
    Private Shared SavedUserAngle As Double = 0.057

    'SelectAxesAndPlanes Region************************************************************************************
    Private Shared SavedXAxis As Boolean = False
    ''' <summary>
    ''' All six flags start as False, so on a first opening in CoordAxes mode Select stays disabled
    ''' until an axis or plane is ticked.
    ''' </summary>
    Private Shared SavedYAxis As Boolean = False
    Private Shared SavedZAxis As Boolean = False
    Private Shared SavedXYPlane As Boolean = False
    Private Shared SavedXZPlane As Boolean = False
    Private Shared SavedYZPlane As Boolean = False

    ''' <summary>
    ''' Set by the lookups in DoNewActions once the view exists; they stay Nothing if a list box is
    ''' not found in the view.
    ''' </summary>
    Private _LineObjectListBox As ListBox
    Private _AreaObjectListBox As ListBox

    'Methods********************************************************************************************************
    Protected Overrides Sub SelectNow(ByVal selectOption As eSelectOption)
        ' Saving comes first because every argument passed to the callback below is read from the
        ' Shared fields, not from the instance fields; this also makes the next dialog reopen with
        ' these choices.
        SaveSharedData()
        Dim deselectNow As Boolean

        ' The same method serves both commands; only the last callback argument tells selecting
        ' from deselecting.
        If selectOption = eSelectOption.IsDeselect Then deselectNow = True Else deselectNow = False

        'SelectThisTypeOfObject Region*********************************************************************************
        Dim lineObjects As New List(Of String)
        Dim areaObjects As New List(Of String)
        ' Only the names for the active mode are gathered; the other list is passed empty, and in
        ' CoordAxes mode both lists are empty. Each selected item is converted with CStr.
        If SavedLineCompareOption = eLineCompareOption.LineObject Then
            For i As Integer = 0 To _LineObjectListBox.SelectedItems.Count - 1
                lineObjects.Add(CStr(_LineObjectListBox.SelectedItems(i)))
            Next
        ElseIf SavedLineCompareOption = eLineCompareOption.AreaObject Then
            For i As Integer = 0 To _AreaObjectListBox.SelectedItems.Count - 1
                areaObjects.Add(CStr(_AreaObjectListBox.SelectedItems(i)))
            Next
        End If

        ' Enum values go to the callback as integers. For example, NotParallel, LineObject and
        ' UserDefined are passed as 1, 1 and 1, together with the saved angle, the coordinate
        ' system name, the six axis and plane flags, both name lists and the deselect flag.
        CallBackDefinitions.SelectLinesParallelToCoordinateAxes(CInt(SavedParallelOption), CInt(SavedLineCompareOption), CInt(SavedToleranceAngleOption), SavedUserAngle, SavedSelectedCoordSystemName,
                                                                SavedXAxis, SavedYAxis, SavedZAxis, SavedXYPlane, SavedXZPlane, SavedYZPlane,
                                                                lineObjects, areaObjects, deselectNow)
    End Sub 'SelectNow

    ''' <summary>
    ''' Puts every choice back to its starting value. Fields are written directly rather than
    ''' through the setters, so the notifications are raised together afterwards and the button
    ''' check runs once at the end.
    ''' </summary>
    Protected Overrides Sub ResetFormToDefaultValues()
        If _LineObjectListBox IsNot Nothing Then _LineObjectListBox.SelectedItems.Clear()
        If _AreaObjectListBox IsNot Nothing Then _AreaObjectListBox.SelectedItems.Clear()

        ' The name is emptied and UpdateCoordSystemNameList is called with no desired name, so a
        ' saved name that is still listed wins over "Global", and "Global" wins over the first
        ' entry.
        _SelectedCoordSystemName = ""
        UpdateCoordSystemNameList() 'Defaults to "Global" if it's in the list; otherwise, defaults to the 1st one in the list
        _ParallelOption = eParallelOption.IsParallel
        _LineCompareOption = eLineCompareOption.CoordAxes
        _ToleranceAngleOption = eToleranceAngleOption.ProgramDefault
        ' The existing cValueDouble is changed in place; the UserAngle notification further down
        ' tells the text box to re-read it.
        _UserAngle.Value = 0.057
        _XAxis = False
        _YAxis = False
        _ZAxis = False
        _XYPlane = False
        _XZPlane = False
        _YZPlane = False

        ' The derived Boolean properties are raised along with their source options, since nothing
        ' else would announce them after a direct field write.
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, String)(Function(obj) obj.SelectedCoordSystemName))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, eParallelOption)(Function(obj) obj.ParallelOption))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, eLineCompareOption)(Function(obj) obj.LineCompareOption))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.LineCompareOptionCoordinateAxesSelected))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.LineCompareOptionLineObjectSelected))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.LineCompareOptionAreaObjectSelected))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, eToleranceAngleOption)(Function(obj) obj.ToleranceAngleOption))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.ToleranceAngleOptionProgramDefaultSelected))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.ToleranceAngleOptionUserDefinedSelected))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, cValueDouble)(Function(obj) obj.UserAngle))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.XAxis))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.YAxis))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.ZAxis))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.XYPlane))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.XZPlane))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, Boolean)(Function(obj) obj.YZPlane))

        _LineObjectListBox.SelectedItems.Clear()
        _AreaObjectListBox.SelectedItems.Clear()

        ' After the selections are cleared, the count texts are raised so they show 0.
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, String)(Function(obj) obj.LineObjectText))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, String)(Function(obj) obj.AreaObjectText))

        SetSelectButtonsEnabled()
    End Sub 'ResetFormToDefaultValues

    ''' <summary>
    ''' Copies the instance state into the Shared fields. SelectNow relies on this running before
    ''' the callback, and later instances start from these values.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedSelectedCoordSystemName = _SelectedCoordSystemName

        SavedParallelOption = _ParallelOption
        SavedLineCompareOption = _LineCompareOption
        SavedToleranceAngleOption = _ToleranceAngleOption
        SavedUserAngle = _UserAngle.Value

        SavedXAxis = _XAxis
        SavedYAxis = _YAxis
        SavedZAxis = _ZAxis
        SavedXYPlane = _XYPlane
        SavedXZPlane = _XZPlane
        SavedYZPlane = _YZPlane
    End Sub 'SaveSharedData

    ''' <summary>
    ''' Closes the view only when there is no view or ValidateView accepts it, clearing
    ''' ViewCancelled first. When validation fails, nothing changes and the dialog stays open.
    ''' </summary>
    Protected Overrides Sub OK()
        If _View Is Nothing OrElse ValidateView(_View) Then
            ViewCancelled = False
            If _View IsNot Nothing Then _View.Close()
        End If
    End Sub 'OK

    ''' <summary>
    ''' Passes the current choice as the desired name, so the selection survives the refresh as long
    ''' as that system is still alive.
    ''' </summary>
    Protected Sub CoordSystemsChanged()
        UpdateCoordSystemNameList(_SelectedCoordSystemName)
    End Sub
    ''' <summary>
    ''' Reloads coordinate systems through the host callback into SAPData and lists only live ones,
    ''' reading SAPData.CoordSystem from 1 to NumberCoordSystems. The selection is then chosen in
    ''' this order: the desired name, the saved name, "Global", the first sorted entry. For example,
    ''' with live systems {"Global", "Local1"}, a desired "Local2" that no longer exists and an
    ''' empty saved name, "Global" is chosen.
    ''' </summary>
    Protected Sub UpdateCoordSystemNameList(Optional ByVal desiredSelectedName As String = "")
        Dim entireList As New List(Of String)
        _CoordSystemNameList.Clear()

        CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)
        For i As Integer = 1 To SAPData.NumberCoordSystems
            entireList.Add(SAPData.CoordSystem(i).csname)
            If SAPData.CoordSystem(i).alive Then _CoordSystemNameList.Add(SAPData.CoordSystem(i).csname)
        Next

        ' Sorting happens before the fallback, so "first in the list" means first in sorted order.
        ZENLELIX.ZenvoTia.fFormBaseZero.SortListBoxLabels(_CoordSystemNameList)

        If _CoordSystemNameList.Count > 0 Then
            Dim desiredCoordSysName As String = ""
            If desiredSelectedName <> "" AndAlso _CoordSystemNameList.Contains(desiredSelectedName) Then
                desiredCoordSysName = desiredSelectedName
            ElseIf SavedSelectedCoordSystemName <> "" AndAlso _CoordSystemNameList.Contains(SavedSelectedCoordSystemName) Then
                desiredCoordSysName = SavedSelectedCoordSystemName
            End If

            'see if a desired selection is available - if so use that selection
            If desiredCoordSysName <> "" Then
                _SelectedCoordSystemName = desiredCoordSysName
            Else
                'if no desired selection is available, see if Global is available - if so use it
                Dim defaultValue As Boolean = False
                For i As Integer = 0 To _CoordSystemNameList.Count - 1
                    ' Compared with CompareMethod.Text, and the spelling stored in the list, not
                    ' the literal, becomes the selection.
                    If modGlobal.StrCompX(_CoordSystemNameList(i), "Global", CompareMethod.Text) = 0 Then
                        _SelectedCoordSystemName = _CoordSystemNameList(i)
                        defaultValue = True
                        Exit For
                    End If
                Next
                'if Global is not available, default to the 1st one in the list
                If defaultValue = False Then _SelectedCoordSystemName = _CoordSystemNameList(0)
            End If
        Else
            ' With no live coordinate systems the selection becomes Nothing, not the empty string.
            _SelectedCoordSystemName = Nothing
        End If

        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, String)(Function(obj) obj.SelectedCoordSystemName))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, List(Of String))(Function(obj) obj.CoordSystemNameList))
    End Sub 'UpdateCoordSystemNameList

    ''' <summary>
    ''' Clears the current selection before rebuilding, because the old selected items may no longer
    ''' exist. Only live objects whose LineType equals currentLineType (0) are listed, reading
    ''' SAPData.LineObjects from index 1.
    ''' </summary>
    Protected Sub UpdateLineObjectNameList()
        Dim currentLineType As Integer = 0
        If _LineObjectListBox IsNot Nothing Then _LineObjectListBox.SelectedItems.Clear()

        _LineObjectNameList.Clear()

        CallBackDefinitions.GetLineObjects(SAPData.NumberLineObjects, SAPData.LineObjects)
        For i As Integer = 1 To SAPData.NumberLineObjects
            If SAPData.LineObjects(i).alive AndAlso SAPData.LineObjects(i).LineType = currentLineType Then
                _LineObjectNameList.Add(SAPData.LineObjects(i).Name)
            End If
        Next

        ZENLELIX.ZenvoTia.fFormBaseZero.SortListBoxLabels(_LineObjectNameList)
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, List(Of String))(Function(obj) obj.LineObjectNameList))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, String)(Function(obj) obj.LineObjectText))
        ' A rebuild leaves nothing selected, so in LineObject mode this call disables Select and
        ' Deselect.
        SetSelectButtonsEnabled()
    End Sub 'UpdateLineObjectNameList

    ''' <summary>
    ''' Same rebuild for area objects: it clears the selection, then lists every live area object
    ''' from SAPData.AreaObjects (index 1 onward) with no type filter, sorts the names and raises
    ''' the list and count text.
    ''' </summary>
    Protected Sub UpdateAreaObjectNameList()
        If _AreaObjectListBox IsNot Nothing Then _AreaObjectListBox.SelectedItems.Clear()

        _AreaObjectNameList.Clear()

        CallBackDefinitions.GetAreaObjects(SAPData.NumberAreaObjects, SAPData.AreaObjects)
        For i As Integer = 1 To SAPData.NumberAreaObjects
            If SAPData.AreaObjects(i).alive Then
                _AreaObjectNameList.Add(SAPData.AreaObjects(i).name)
            End If
        Next

        ZENLELIX.ZenvoTia.fFormBaseZero.SortListBoxLabels(_AreaObjectNameList)
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, List(Of String))(Function(obj) obj.AreaObjectNameList))
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, String)(Function(obj) obj.AreaObjectText))
        SetSelectButtonsEnabled()
    End Sub 'UpdateAreaObjectNameList

    ''' <summary>
    ''' Handlers attached in DoNewActions. Each refreshes its count text and re-checks the buttons,
    ''' since in object modes enabling depends on the selection count.
    ''' </summary>
    Private Sub LineObjectListBox_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs)
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, String)(Function(obj) obj.LineObjectText))
        SetSelectButtonsEnabled()
    End Sub

    Private Sub AreaObjectListBox_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs)
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, String)(Function(obj) obj.AreaObjectText))
        SetSelectButtonsEnabled()
    End Sub

    ''' <summary>
    ''' In CoordAxes mode at least one of the six flags must be True; in LineObject or AreaObject
    ''' mode the matching list box must exist and have at least one selected item. Flags from one
    ''' mode don't count in another: in AreaObject mode with XAxis True but no areas selected, the
    ''' result is False.
    ''' </summary>
    Private Function OKToEnableSelect() As Boolean
        'Select commands are only enabled in this window specific cases
        Select Case _LineCompareOption
            Case eLineCompareOption.CoordAxes
                If _XAxis = True Then Return True
                If _YAxis = True Then Return True
                If _ZAxis = True Then Return True
                If _XYPlane = True Then Return True
                If _XZPlane = True Then Return True
                If _YZPlane = True Then Return True

            Case eLineCompareOption.LineObject
                If _LineObjectListBox IsNot Nothing AndAlso _LineObjectListBox.SelectedItems.Count > 0 Then Return True

            Case eLineCompareOption.AreaObject
                If _AreaObjectListBox IsNot Nothing AndAlso _AreaObjectListBox.SelectedItems.Count > 0 Then Return True
        End Select

        Return False
    End Function 'OKToEnableSelect

    ''' <summary>
    ''' Each read of SelectNowCommand builds a new command, so the property change that follows is
    ''' what makes the view fetch a new command whose captured flag matches the current state.
    ''' </summary>
    Private Sub SetSelectButtonsEnabled()
        SelectNowCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, SelectNowCommandDelegate)(Function(obj) obj.SelectNowCommand))
        DeselectNowCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, SelectNowCommandDelegate)(Function(obj) obj.DeselectNowCommand))
    End Sub

    ''' <summary>
    ''' Returns False for a missing text box or for any property other than UserAngle. For UserAngle
    ''' it passes the property name, this type, the saved angle and the _UserAngle field to
    ''' SetTextBoxDouble, then returns True.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, ByVal propertyName As String) As Boolean
        If oneTextBox Is Nothing Then Return False

        Dim myType As Type = GetType(SelectLinesParallelToViewModel)
        Select Case propertyName

            Case "UserAngle"
                SetTextBoxDouble(oneTextBox, propertyName, myType, ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, cValueDouble)(Function(obj) obj.UserAngle), SavedUserAngle, _UserAngle)

            Case Else
                Return False
        End Select

        Return True

    End Function 'SetTextBox

End Class 'SelectLinesParallelToViewModel

End Namespace
