Imports System.ComponentModel
Imports System.Windows.Controls
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
''' <summary>
''' View model for the ground displacement form. Edited values live in the instance fields, and the
''' shared Saved fields carry them from one opening of the form to the next.
''' </summary>
Public Class AssignLoadsJointGroundDisplacementsViewModel
    Inherits ViewModelBaseAssign

    ' most of the properties (translation, rotation, coordinate system and load pattern indexes and names) as well as
    '  apply option that will be presented in the form, are stored here with the static types that are used to
    '  remember their states from call to call of the model.
    ' The standard method of do this is to have the static variable stored here as well as the public variable. WPF 
    '  data binds to the public properties
    ' The normal way to set such a variable is to have a function SaveSharedData() that sets the values of the 
    '   static variables from the public ones. This would be done at the end of apply, just before the ZENLELIXZenlelix.DLL
    '   function is called to implement the change.
    '
    Private _CoordSystem As Integer
    ''' <summary>
    ''' The six value objects are not created here. Reset writes through them and must not run
    ''' before they exist.
    ''' </summary>
    Private _TranslationX As cValueDouble
    Private _TranslationY As cValueDouble
    Private _TranslationZ As cValueDouble
    Private _RotationX As cValueDouble
    Private _RotationY As cValueDouble
    Private _RotationZ As cValueDouble
    Private _LoadPatternNameList As New List(Of String)
    ''' <summary>
    ''' Parallel to _LoadPatternNameList. Entry ii is the 1-based position of that name among all
    ''' load patterns, dead ones included.
    ''' </summary>
    Private _LoadPatternIndexList() As Integer
    Private _SelectedLoadPatternName As String
    Private _CoordSystemNameList As New List(Of String)
    ''' <summary>
    ''' Parallel to _CoordSystemNameList. Entry ii is the 1-based position of that name among all
    ''' coordinate systems, or 0 for the local entry.
    ''' </summary>
    Private _CoordSystemIndexList() As Integer
    Private _SelectedCoordSystemName As String
    ''' <summary>
    ''' Drives the six axis labels and decides whether Apply sends -1 in place of a coordinate
    ''' system index.
    ''' </summary>
    Private _CoordSystemType As eCoordSystemType
    Private _ApplyOption As eApplyOption

    ' shared values - these hold the values when a window is closed
    Private Shared SavedCoordSystem As Integer = 1 ' Global
    ''' <summary>
    ''' A first opening shows all six displacements as zero. After that, SaveSharedData holds
    ''' whatever was last applied.
    ''' </summary>
    Private Shared SavedTranslationX As Double = 0.0
    Private Shared SavedTranslationY As Double = 0.0
    Private Shared SavedTranslationZ As Double = 0.0
    Private Shared SavedRotationX As Double = 0.0
    Private Shared SavedRotationY As Double = 0.0
    Private Shared SavedRotationZ As Double = 0.0
    ''' <summary>
    ''' An empty saved name means no saved choice, and the list updates skip it in their fallback
    ''' order.
    ''' </summary>
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedCoordSystemName As String = ""
    ''' <summary>
    ''' Replace is the starting option until Apply or Reset records another.
    ''' </summary>
    Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace  ' Replace


    ''' <summary>
    ''' Always added as a combo entry and compared without regard to case, so a coordinate system
    ''' named "local" would be taken as the local option.
    ''' </summary>
    Private _LocalText As String = "Local"
    '===================================================================================================================
    Public Sub New()
        ' Both constructors do the same setup, and only the base call differs.
        DoNewActions()
    End Sub
    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub
    Private Sub DoNewActions()
        ' set default values for the basic form
        _CoordSystem = SavedCoordSystem
        ' Only a preference. UpdateLoadPatternNameList replaces it with the saved name or the
        ' first live pattern if it is no longer live.
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _ApplyOption = SavedApplyOption
        '
        ' now fill the dropdown lists, passing in the desired selected name, we may not get it if it no longer exists,
        '   but will get the first name in the box (if any) if the desired is not found
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
        ' No name is passed, so the selection falls to the saved name, then Global, then the first
        ' entry.
        UpdateCoordSystemNameList()
        '
        ' now add shared data tables
        CreateView(ViewEnum.AssignLoadsJointGroundDisplacements, Nothing)
        '
        ' call CoordSystemWasChanged so that it will update all of the labels for the properties
        CoordSystemWasChanged()
        '
        ' and mark the changes to the list with a handler call - so it will update whenever code in the program takes an action
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        ' Both handlers rebuild their list while keeping the current selection if it still exists.
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
    End Sub
    '===================================================================================================================
    '=== Public Interface for the WPF XAML to Data Bind to  ============================================================
    '===================================================================================================================

    '=== properties that have constraints ==============================================================================
    <UnitType(CType(22, cDisplayUnit.eType))>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property TranslationX() As cValueDouble
        Get
            Return _TranslationX
        End Get
        Set(ByVal value As cValueDouble)
            _TranslationX = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.TranslationX))
        End Set
    End Property

    <UnitType(CType(22, cDisplayUnit.eType))>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property TranslationY() As cValueDouble
        Get
            Return _TranslationY
        End Get
        Set(ByVal value As cValueDouble)
            _TranslationY = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.TranslationY))
        End Set
    End Property

    <UnitType(CType(22, cDisplayUnit.eType))>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property TranslationZ() As cValueDouble
        Get
            Return _TranslationZ
        End Get
        Set(ByVal value As cValueDouble)
            _TranslationZ = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.TranslationZ))
        End Set
    End Property

    ''' <summary>
    ''' The rotations carry a different unit type from the three translations, so unit changes
    ''' convert them apart.
    ''' </summary>
    <UnitType(CType(23, cDisplayUnit.eType))>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property RotationX() As cValueDouble
        Get
            Return _RotationX
        End Get
        Set(ByVal value As cValueDouble)
            _RotationX = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.RotationX))
        End Set
    End Property

    <UnitType(CType(23, cDisplayUnit.eType))>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property RotationY() As cValueDouble
        Get
            Return _RotationY
        End Get
        Set(ByVal value As cValueDouble)
            _RotationY = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.RotationY))
        End Set
    End Property

    <UnitType(CType(23, cDisplayUnit.eType))>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})>
    Public Property RotationZ() As cValueDouble
        Get
            Return _RotationZ
        End Get
        Set(ByVal value As cValueDouble)
            _RotationZ = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.RotationZ))
        End Set
    End Property


    '=== lists and indexes to the list =================================================================================
    Public ReadOnly Property LoadPatternNameList As List(Of String)
        Get
            ' A new copy on every read. The binding sees a new reference after a change notice,
            ' and callers cannot alter the internal list.
            Dim oneList As New List(Of String)
            For ii As Integer = 0 To _LoadPatternNameList.Count - 1
                oneList.Add(_LoadPatternNameList(ii))
            Next ii
            Return oneList
        End Get
    End Property
    Public Property SelectedLoadPatternName As String
        Get
            Return _SelectedLoadPatternName
        End Get
        Set(value As String)
            ' No change notice is raised here. SetSelectedName and the list update raise it
            ' themselves.
            _SelectedLoadPatternName = value
        End Set
    End Property
    Public ReadOnly Property CoordSystemNameList As List(Of String)
        Get
            Dim oneList As New List(Of String)
            For ii As Integer = 0 To _CoordSystemNameList.Count - 1
                oneList.Add(_CoordSystemNameList(ii))
            Next ii
            Return oneList
        End Get
    End Property
    Public Property SelectedCoordSystemName As String
        Get
            Return _SelectedCoordSystemName
        End Get
        Set(value As String)
            ' Setting the name alone updates the local, global or other type and the six labels,
            ' without waiting for Apply.
            _SelectedCoordSystemName = value
            ' call the update of the properties
            CoordSystemWasChanged()
        End Set
    End Property
    '=== potential values for the form type of command, plus book keeping on which button has been pressed ==============
    Public Property ApplyOption() As eApplyOption
        Get
            Return _ApplyOption
        End Get
        Set(value As eApplyOption)
            _ApplyOption = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, eApplyOption)(Function(obj) obj.ApplyOption))
            ' The two radio button flags are derived from ApplyOption, so they must be notified
            ' together with it.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, Boolean)(Function(obj) obj.DeleteOptionSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, Boolean)(Function(obj) obj.DeleteOptionNotSelected))
        End Set
    End Property
    '=== commands on the form ==========================================================================================
    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            ' A new command object is built on every read. CanExecute reads only shared state, so
            ' every instance gives the same answer.
            Return New AssignCommandDelegate(AddressOf Apply)
        End Get
    End Property
    Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

    '=== variables for the XAML to bind to ====================================================================
    ' as well as there being an Options form at the top of the window for each ZENLELIXZenlelix command, there are
    '  radio buttons that implement the abilities: (Replace - Delete)
    Public ReadOnly Property DeleteOptionSelected As Boolean
        Get
            ' Two complementary flags are exposed so each radio button can bind to a plain
            ' Boolean.
            Return ApplyOption = eApplyOption.Delete
        End Get
    End Property
    Public ReadOnly Property DeleteOptionNotSelected As Boolean
        Get
            Return Not (ApplyOption = eApplyOption.Delete)
        End Get
    End Property

    Public ReadOnly Property TranslationXText() As String
        Get
            ' Local axes are labelled 1, 2, 3, Global is labelled Global X, Y, Z, and any other
            ' system uses plain X, Y, Z.
            Select Case _CoordSystemType
                Case eCoordSystemType.IsLocal
                    Return GetTranslation("Translation 1")
                Case eCoordSystemType.IsGlobal
                    Return GetTranslation("Translation Global X")
                Case Else
                    Return GetTranslation("Translation X")
            End Select
        End Get
    End Property

    Public ReadOnly Property TranslationYText() As String
        Get
            Select Case _CoordSystemType
                Case eCoordSystemType.IsLocal
                    Return GetTranslation("Translation 2")
                Case eCoordSystemType.IsGlobal
                    Return GetTranslation("Translation Global Y")
                Case Else
                    Return GetTranslation("Translation Y")
            End Select
        End Get
    End Property

    Public ReadOnly Property TranslationZText() As String
        Get
            Select Case _CoordSystemType
                Case eCoordSystemType.IsLocal
                    Return GetTranslation("Translation 3")
                Case eCoordSystemType.IsGlobal
                    Return GetTranslation("Translation Global Z")
                Case Else
                    Return GetTranslation("Translation Z")
            End Select
        End Get
    End Property

    Public ReadOnly Property RotationXText() As String
        Get
            Select Case _CoordSystemType
                Case eCoordSystemType.IsLocal
                    Return GetTranslation("Rotation about 1")
                Case eCoordSystemType.IsGlobal
                    Return GetTranslation("Rotation about Global X")
                Case Else
                    Return GetTranslation("Rotation about X")
            End Select
        End Get
    End Property

    Public ReadOnly Property RotationYText() As String
        Get
            Select Case _CoordSystemType
                Case eCoordSystemType.IsLocal
                    Return GetTranslation("Rotation about 2")
                Case eCoordSystemType.IsGlobal
                    Return GetTranslation("Rotation about Global Y")
                Case Else
                    Return GetTranslation("Rotation about Y")
            End Select
        End Get
    End Property

    Public ReadOnly Property RotationZText() As String
        Get
            Select Case _CoordSystemType
                Case eCoordSystemType.IsLocal
                    Return GetTranslation("Rotation about 3")
                Case eCoordSystemType.IsGlobal
                    Return GetTranslation("Rotation about Global Z")
                Case Else
                    Return GetTranslation("Rotation about Z")
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignJointGroundDisplacements"
        End Get
    End Property

#Region "XAML Translations"
    ' these properties are the ones that will actually be data bound to the themselves
#Region "Title"
    Public ReadOnly Property txtAssignJointGroundDisplacements As String
        Get
            Return GetTranslation("Assign Joint Ground Displacements")
        End Get
    End Property
#End Region
#Region "Standard XAML label text"
    Public ReadOnly Property txtGeneral As String
        Get
            Return GetTranslation("General")
        End Get
    End Property

    Public ReadOnly Property txtGroundDisplacements As String
        Get
            Return GetTranslation("Ground Displacements")
        End Get
    End Property


#End Region
#Region "Radio Button, which option "
    Public ReadOnly Property txtReplacesjointgrounddisplacementloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Replaces joint ground displacement loads that are assigned to the specified load pattern")
        End Get
    End Property

    Public ReadOnly Property txtDeletesjointgrounddisplacementloadsthatareassignedtothespecifiedloadpattern As String
        Get
            Return GetTranslation("Deletes joint ground displacement loads that are assigned to the specified load pattern")
        End Get
    End Property

#End Region
#End Region
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.tpAssignLoadsJointGroundDisplacements
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.cbtpA3DPodAssignJointGroundDisplacements
        End Get
    End Property
    '=== procedures that need to be updated when the unit system is changed ========================================
    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(TranslationX)
        OnPropertyChanged(TranslationY)
        OnPropertyChanged(TranslationZ)
        OnPropertyChanged(RotationX)
        OnPropertyChanged(RotationY)
        OnPropertyChanged(RotationZ)
        Return

    End Sub

    ''' <summary>
    ''' Only point objects count toward the selection this form acts on.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return NumberSelectedPointObjects
    End Function
    '===================================================================================================================
    '=== private procedures ============================================================================================
    '===================================================================================================================
    Private Sub ResetFormToDefaultValues()
        ' force everything to be the default values
        For ii As Integer = 0 To _CoordSystemNameList.Count - 1
            ' The name is compared without regard to case. If no Global entry exists, the previous
            ' selection stays.
            If StrCompX(_CoordSystemNameList(ii), "Global", CompareMethod.Text) = 0 Then
                _SelectedCoordSystemName = _CoordSystemNameList(ii)
                Exit For
            End If
        Next ii
        ' coordinate system has changed
        CoordSystemWasChanged()
        '
        For ii As Integer = 0 To _LoadPatternNameList.Count - 1
            ' If no pattern named Dead is live, the previous load pattern selection stays.
            If StrCompX(_LoadPatternNameList(ii), "Dead", CompareMethod.Text) = 0 Then
                _SelectedLoadPatternName = _LoadPatternNameList(ii)
                Exit For
            End If
        Next ii
        ' Writes into the existing value objects, so these fields must not be Nothing when Reset
        ' runs.
        _TranslationX.Value = 0
        _TranslationY.Value = 0
        _TranslationZ.Value = 0
        _RotationX.Value = 0
        _RotationY.Value = 0
        _RotationZ.Value = 0
        ' Fields are set directly with no notices. All of them are raised together below.
        _ApplyOption = eApplyOption.Replace

        ' tell them to fireup
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
        ' The bindings only refresh after these notices, because every value above was written to
        ' its field.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, String)(Function(obj) obj.SelectedCoordSystemName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.TranslationX))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.TranslationY))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.TranslationZ))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.RotationX))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.RotationY))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.RotationZ))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, eApplyOption)(Function(obj) obj.ApplyOption))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, Boolean)(Function(obj) obj.DeleteOptionNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, Boolean)(Function(obj) obj.DeleteOptionSelected))
    End Sub
    Private Sub LoadPatternsChanged()
        ' The current choice is passed in so it survives the rebuild whenever it is still live.
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
    End Sub
    ' this fills up the list of load pattern names that will be displayed as a combo box (dropdown) in the form
    '   so that you can pick which load pattern you want to act upon
    Private Sub UpdateLoadPatternNameList(Optional desiredSelectedName As String = "")
        Dim localList As New List(Of String)
        '
        ' clear the load pattern name list
        _LoadPatternNameList.Clear()
        ' get the entire list from the program (everything and alive flag)
        GetLoadPatterns(NumberLoadPatterns, LoadPattern)
        ' The program's pattern array is 1-based, from 1 to NumberLoadPatterns.
        For ii As Integer = 1 To NumberLoadPatterns
            ' add the name to the everything list and the index that it is index in the everything list
            localList.Add(LoadPattern(ii).Name)
            ' Dead patterns stay in localList so index positions still match the full array, but
            ' they are not offered for choice.
            If LoadPattern(ii).alive = True Then
                ' add the name to the live list
                _LoadPatternNameList.Add(LoadPattern(ii).Name)
            End If
        Next ii
        ' sort the label names alphabetically
        fFormBaseZero.SortListBoxLabels(_LoadPatternNameList)
        ' find the index of the live name in the everything list
        If _LoadPatternNameList.Count > 0 Then
            ' Built after sorting, so index entries follow the sorted display order.
            ReDim _LoadPatternIndexList(0 To _LoadPatternNameList.Count - 1)
            For ii As Integer = 0 To _LoadPatternNameList.Count - 1
                ' Example: all patterns A, B, C with A dead gives the live list B, C and the index
                ' list 2, 3. A repeated name maps to its first position.
                _LoadPatternIndexList(ii) = localList.IndexOf(_LoadPatternNameList(ii)) + 1
            Next ii
        Else
            ' With no live patterns the array still has one element, holding 0.
            ReDim _LoadPatternIndexList(0 To 0)
        End If
        If _LoadPatternNameList.Count > 0 Then
            Dim possibleName As String = ""
            ' Order of choice: the passed name, then the saved name, then the first sorted live
            ' name.
            If desiredSelectedName <> "" AndAlso _LoadPatternNameList.Contains(desiredSelectedName) Then
                possibleName = desiredSelectedName
            ElseIf SavedSelectedLoadPatternName <> "" AndAlso _LoadPatternNameList.Contains(SavedSelectedLoadPatternName) Then
                possibleName = SavedSelectedLoadPatternName
            End If
            If possibleName <> "" Then
                ' the desired name is in the list, pick it as the selected name
                _SelectedLoadPatternName = possibleName
            Else
                ' not in list - pick the first item as the default one
                _SelectedLoadPatternName = _LoadPatternNameList(0)
            End If
        Else
            ' No live patterns leaves nothing selected.
            _SelectedLoadPatternName = Nothing
        End If
        '
        ' tell them that the list of load pattern names in the combo box has changed (it is now a new pointer)
        ' tell them that the load pattern name string has changed
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
        ' Raised after the selection notice, so the new list arrives with its selection already
        ' set.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, List(Of String))(Function(obj) obj.LoadPatternNameList))

    End Sub

    ' this fills up the combo box in the interface, plus changes the properties that depend upon the selection
    '   when the coordinate system changes on the form
    Private Sub CoordSystemWasChanged()
        ' first, get the index (ZENLELIXZenlelix number and index [position on screen]) that we have selected
        '   the number is the position in the select array and the number is the position in the Alive flag true
        If StrCompX(_SelectedCoordSystemName, _LocalText, CompareMethod.Text) = 0 Then
            ' The local entry bypasses the lookup and is marked -1.
            _CoordSystem = -1
        Else
            ' Index 1 is the Global system, as the checks below and the saved default assume.
            _CoordSystem = GetIndex("CoordSystem", NumberCoordSystems, _SelectedCoordSystemName)
        End If
        '
        If _CoordSystem = -1 Then
            _CoordSystemType = eCoordSystemType.IsLocal
        ElseIf _CoordSystem = 1 Then
            _CoordSystemType = eCoordSystemType.IsGlobal
        Else
            _CoordSystemType = eCoordSystemType.IsOther
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, String)(Function(obj) obj.TranslationXText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, String)(Function(obj) obj.TranslationYText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, String)(Function(obj) obj.TranslationZText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, String)(Function(obj) obj.RotationXText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, String)(Function(obj) obj.RotationYText))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, String)(Function(obj) obj.RotationZText))
    End Sub
    ''' <summary>
    ''' Keeps the current choice across a rebuild if that system still exists.
    ''' </summary>
    Private Sub CoordSystemsChanged()
        UpdateCoordSystemNameList(_SelectedCoordSystemName)
    End Sub
    ' this fills up the combo box in the properties
    Private Sub UpdateCoordSystemNameList(Optional desiredSelectedName As String = "")
        Dim localList As New List(Of String)
        '
        ' clear the coordinate system name list
        _CoordSystemNameList.Clear()
        ' get the entire list (from the main program) and test to see if also in display list
        GetCoordSystems(NumberCoordSystems, CoordSystem)
        ' Local is added before sorting, so its place in the combo depends on the sort. It also
        ' means the list always has at least one entry.
        _CoordSystemNameList.Add(_LocalText)
        For ii As Integer = 1 To NumberCoordSystems
            localList.Add(CoordSystem(ii).csname)
            If CoordSystem(ii).alive = True Then _CoordSystemNameList.Add(CoordSystem(ii).csname)
        Next ii
        ' sort the combo box names in ASCII order
        fFormBaseZero.SortListBoxLabels(_CoordSystemNameList)
        If _CoordSystemNameList.Count > 0 Then
            ReDim _CoordSystemIndexList(0 To _CoordSystemNameList.Count - 1)
            For ii As Integer = 0 To _CoordSystemNameList.Count - 1
                ' Local is not in localList, so IndexOf gives -1 and the entry becomes 0. A named
                ' system gets its 1-based position, as with load patterns.
                _CoordSystemIndexList(ii) = localList.IndexOf(_CoordSystemNameList(ii)) + 1
            Next ii
        Else
            ReDim _CoordSystemIndexList(0 To 0)
        End If
        If _CoordSystemNameList.Count > 0 Then
            Dim possibleName As String = ""
            ' if the desired selected name (passed as a parameter) was passed in is in the list, then use it
            '   otherwise, find the first Global coordinate system name and use that
            If desiredSelectedName <> "" AndAlso _CoordSystemNameList.Contains(desiredSelectedName) Then
                possibleName = desiredSelectedName
            ElseIf SavedSelectedCoordSystemName <> "" AndAlso _CoordSystemNameList.Contains(SavedSelectedCoordSystemName) Then
                possibleName = SavedSelectedCoordSystemName
            End If
            '
            If possibleName <> "" Then
                ' the desired name is in the list, pick it as the selected name
                _SelectedCoordSystemName = possibleName
            Else
                ' was not passed in, find the Global coordinate system name
                Dim globalIsFirst As Boolean = False
                For ii As Integer = 0 To _CoordSystemNameList.Count - 1
                    ' The match ignores case. If no Global entry is found, the first sorted entry
                    ' is used.
                    If StrCompX(_CoordSystemNameList(ii), "Global", CompareMethod.Text) = 0 Then
                        _SelectedCoordSystemName = _CoordSystemNameList(ii)
                        globalIsFirst = True
                        Exit For
                    End If
                Next ii
                ' Global is not in the combo box, pick the first item
                If globalIsFirst = False Then
                    _SelectedCoordSystemName = _CoordSystemNameList(0)
                End If
            End If
        Else
            ' Nothing selected when the list is empty.
            _SelectedCoordSystemName = Nothing
        End If
        '
        ' tell them that the list of coordinate system names in the combo box in the form has changed (it is now a new pointer)
        ' also tell them that the coordinate system name string has changed
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, String)(Function(obj) obj.SelectedCoordSystemName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, List(Of String))(Function(obj) obj.CoordSystemNameList))

    End Sub


    '===================================================================================================================
    '=== Public function to return output section =======================================================
    Protected Overrides Sub SaveSharedData()
        ' shared values - to remember values when showing/sharing views
        SavedTranslationX = _TranslationX.Value
        ' The shared fields get the values from the current objects, so later openings start from
        ' what was last applied.
        SavedTranslationY = _TranslationY.Value
        SavedTranslationZ = _TranslationZ.Value
        SavedRotationX = _RotationX.Value
        SavedRotationY = _RotationY.Value
        SavedRotationZ = _RotationZ.Value
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedCoordSystemName = _SelectedCoordSystemName
        SavedApplyOption = _ApplyOption
    End Sub
    ''' <summary>
    ''' Unlike the property setter, this also records the name as the saved choice and raises the
    ''' change notice.
    ''' </summary>
    Public Sub SetSelectedName(inValue As String)
        SelectedLoadPatternName = inValue
        SavedSelectedLoadPatternName = inValue
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, String)(Function(obj) obj.SelectedLoadPatternName))
    End Sub
    '
    '===================================================================================================================
    '=== CanExecuteChanged handler, invoked by the code in the model ==================================================
    '===================================================================================================================
    ' if the selection in the model changes (or entering units that does not work), update the ability to enter data
    '  otherwise keep it just the way it was before (cancel does not work when entering data)
    Protected Overrides Sub UpdateApply()
        ' Asks the buttons to query CanExecute again after the selection or lock state changes.
        ApplyCommand.RaiseCanExecuteChanged()
        ' this seems redundant, but it forces all of the buttons to update when canExecute changes (selection of objects has changed)
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, AssignCommandDelegate)(Function(obj As AssignLoadsJointGroundDisplacementsViewModel) obj.ApplyCommand))
    End Sub

    '===================================================================================================================
    '=== public subroutine to execute the command ======================================================================
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        ' now do the command the values from Savedx that tell how to the ZENLELIXZenlelix function if there is a GUI selection of objects
        '   Value of coordinate system type
        If _View Is Nothing OrElse ValidateView(_View) Then
            ' save share data
            SaveSharedData()
            ' SaveSharedData must run first, because the call below reads only the Saved fields.
            ' The indexes are looked up from names at apply time, not taken from the stored
            ' arrays.
            Dim tempLoadPatternNumber As Integer = GetIndex("LoadPattern", NumberLoadPatterns, SavedSelectedLoadPatternName)
            ' -1 tells the assignment to use the local axes and is kept when the local option is
            ' chosen.
            Dim tempCoordSys As Integer = -1
            If _CoordSystemType <> eCoordSystemType.IsLocal Then
                ' Looked up again from the saved name, so a list rebuild after selection cannot
                ' leave a stale index.
                tempCoordSys = GetIndex("CoordSystem", NumberCoordSystems, SavedSelectedCoordSystemName)
            End If
            ' Arguments go in the order pattern, system, three translations, three rotations, then
            ' the replace or delete option.
            AssignLoadsJointGroundDisplacements(tempLoadPatternNumber, tempCoordSys, SavedTranslationX, SavedTranslationY, SavedTranslationZ, SavedRotationX, SavedRotationY, SavedRotationZ, SavedApplyOption)
        End If
    End Sub
    '
    Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, propertyName As String) As Boolean
        ' Returns False for a missing box or a property name that is not one of the six values, so
        ' the caller can try other handling.
        If oneTextBox Is Nothing Then Return False
        Dim myType As Type = GetType(AssignLoadsJointGroundDisplacementsViewModel)
        Dim propertyNameShort As String
        Select Case propertyName
            Case "TranslationX"
                propertyNameShort = cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.TranslationX)
                ' Each value box gets both its saved value and its field, and the same pattern
                ' repeats for the other five.
                SetTextBoxDouble(oneTextBox, propertyName, myType, propertyNameShort, SavedTranslationX, _TranslationX)
                Return True
            Case "TranslationY"
                propertyNameShort = cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.TranslationY)
                SetTextBoxDouble(oneTextBox, propertyName, myType, propertyNameShort, SavedTranslationY, _TranslationY)
                Return True
            Case "TranslationZ"
                propertyNameShort = cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.TranslationZ)
                SetTextBoxDouble(oneTextBox, propertyName, myType, propertyNameShort, SavedTranslationZ, _TranslationZ)
                Return True
            Case "RotationX"
                propertyNameShort = cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.RotationX)
                SetTextBoxDouble(oneTextBox, propertyName, myType, propertyNameShort, SavedRotationX, _RotationX)
                Return True
            Case "RotationY"
                propertyNameShort = cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.RotationY)
                SetTextBoxDouble(oneTextBox, propertyName, myType, propertyNameShort, SavedRotationY, _RotationY)
                Return True
            Case "RotationZ"
                propertyNameShort = cReflectionHelper.GetPropertyName(Of AssignLoadsJointGroundDisplacementsViewModel, cValueDouble)(Function(obj) obj.RotationZ)
                SetTextBoxDouble(oneTextBox, propertyName, myType, propertyNameShort, SavedRotationZ, _RotationZ)
                Return True
            Case Else
                Return False
        End Select
    End Function

    ' the apply command can only run when the model is unlocked and joints are selected
    Public Class AssignCommandDelegate
        Inherits DelegateCommand
        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' Both conditions are read from shared state. Apply stays disabled while the model is
            ' locked or no joints are selected.
            Return ViewModelBase.ModelIsUnlockedShared AndAlso NumberSelectedPointObjects > 0
        End Function
    End Class

    ''' <summary>
    ''' Starts at 1, so the default 0 matches no named type until CoordSystemWasChanged sets one.
    ''' </summary>
    Public Enum eCoordSystemType As Integer
        IsLocal = 1
        IsGlobal = 2
        IsOther = 3
    End Enum
End Class
End Namespace
