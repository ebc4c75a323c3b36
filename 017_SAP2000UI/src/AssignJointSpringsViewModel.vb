' Backs a dialog that assigns spring stiffness to the selected joints, as either six uncoupled
' values or a full coupled 6x6 matrix in a chosen coordinate system. On construction it restores
' the last used state from Shared Saved* fields, refreshes the coordinate system list and builds
' the view. SaveSharedData copies the form fields into those Shared fields, and both Apply and
' ShowCoupledSpring read from them. Apply packs the Saved values into a 22-slot array and passes
' it to CallBackDefinitions.AssignJointSprings. Changing the selected coordinate system name
' recomputes _CSys and _CSysType, and the direction labels follow _CSysType.
Imports BelvoTec
Imports ModMain
Imports ZENLELIXBridgeUserInterface.SpliderUI
Imports ZENLELIX.ZenvoTia
Imports CSIMDIForm.SAP2000Form

Imports System.ComponentModel
Imports System.Windows.Controls
Imports ZENLELIX.Core.UI.ViewModelBase
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
Public Class AssignJointSpringsViewModel
    Inherits ViewModelBaseAssign


    ''' <summary>
    ''' Decides which set of direction labels (1/2/3, Global X/Y/Z or X/Y/Z) the U*Text and R*Text
    ''' properties return.
    ''' </summary>
    Public Enum eCSysType
        IsLocal = 1
        IsGlobal
        IsOther
    End Enum
    ''' <summary>
    ''' Simple sends only the six diagonal stiffnesses; Coupled also sends the fifteen coupling
    ''' terms kept in the Saved* fields.
    ''' </summary>
    Public Enum eSpringType
        Simple = 1
        Coupled
    End Enum

    Sub New()
        MyBase.New(eViewAction.NotSpecified)
        DoNewActions()
    End Sub

    Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    Private _LocalText As String
    ''' <summary>
    ''' Shared setup for both constructors. The Shared Saved* fields are read here, so a new
    ''' instance reopens with the state of the last save.
    ''' </summary>
    Private Sub DoNewActions()

        _LocalText = "Local"
        _SpringType = SavedSpringType

        ' The saved index is used only if it is still in range and its system is still alive.
        ' Local is stored as -1, which fails the > 0 test and falls through to the Local name.
        _CSys = SavedCSys
        If _CSys > 0 AndAlso _CSys <= SAPData.NumberCoordSystems AndAlso SAPData.CoordSystem(_CSys).alive Then
            _SelectedCSysName = SAPData.CoordSystem(_CSys).csname
        End If
        If _SelectedCSysName = "" Then _SelectedCSysName = _LocalText
        _ApplyOption = SavedApplyOption

        ' Refreshes the coordinate system data before CSysWasChanged resolves the selected name to
        ' an index through GetIndex.
        CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)

        CSysWasChanged()

        ' CSysWasChanged has just recomputed _CSys, so the name is worked out again from that
        ' index. UpdateCSysNameList then keeps it selected only if the rebuilt list still contains
        ' it.
        Dim cSysName As String = _LocalText
        If _CSys > 0 AndAlso _CSys <= SAPData.NumberCoordSystems AndAlso SAPData.CoordSystem(_CSys).alive Then
            cSysName = SAPData.CoordSystem(_CSys).csname
        End If
        UpdateCSysNameList(cSysName)

        ' The view is created only after the list, selection and labels are ready, so its bindings
        ' read a consistent state.
        CreateView(ViewEnum.AssignJointSprings, Nothing)

        'Events
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
    End Sub

    ''' <summary>
    ''' The setter raises notifications for every dependent flag. It also raises one for
    ''' CoupledSpringCommand, because that command keeps its own copy of the spring type.
    ''' </summary>
    <DisplayName("Spring Type")>
    <Units(eUnitType.None)>
    Public Property SpringType As eSpringType
        Get
            Return _SpringType
        End Get
        Set(value As eSpringType)
            _SpringType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.SpringType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.SpringTypeSimpleSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.SpringTypeCoupledSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.SpringTypeSimpleSelectedAndOptionDeleteNotSelected))

            'update commands
            CoupledSpringCommand.RaiseCanExecuteChanged()
            'update all properties of commands
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.CoupledSpringCommand))
        End Set
    End Property

    <DisplayName("Spring Coordinate System")>
    <Units(eUnitType.None)>
    Public ReadOnly Property CSysNameList() As List(Of String)
        Get
            ' Returns a new copy on each read, so callers cannot change the internal list and each
            ' read gives bindings a new list instance.
            Dim orig As New List(Of String)
            For count As Integer = 0 To _CSysNameList.Count - 1
                orig.Add(_CSysNameList(count))
            Next

            Return orig
        End Get
    End Property
    ''' <summary>
    ''' The setter does not raise a change notification for this property. Its effect is to
    ''' recompute _CSys, _CSysType and the six direction labels through CSysWasChanged.
    ''' </summary>
    Public Property SelectedCSysName As String
        Get
            Return _SelectedCSysName
        End Get
        Set(value As String)
            _SelectedCSysName = value
            CSysWasChanged() 'to be called also internally
        End Set
    End Property

    ''' <summary>
    ''' The six diagonal stiffnesses are held as cValueDouble so they carry units. The range
    ''' attribute declares them non-negative.
    ''' </summary>
    <DisplayName("Translation 1")>
    <Units(eUnitType.Length)>
    <CValueRange(eValueType.GreaterThanOrEqualTo, 0.0)>
    Public Property U1 As cValueDouble
        Get
            Return _U1
        End Get
        Set(value As cValueDouble)
            _U1 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.U1))
        End Set
    End Property

    <DisplayName("Translation 2")>
    <Units(eUnitType.Length)>
    <CValueRange(eValueType.GreaterThanOrEqualTo, 0.0)>
    Public Property U2 As cValueDouble
        Get
            Return _U2
        End Get
        Set(value As cValueDouble)
            _U2 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.U2))
        End Set
    End Property

    <DisplayName("Translation 3")>
    <Units(eUnitType.Length)>
    <CValueRange(eValueType.GreaterThanOrEqualTo, 0.0)>
    Public Property U3 As cValueDouble
        Get
            Return _U3
        End Get
        Set(value As cValueDouble)
            _U3 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.U3))
        End Set
    End Property

    <DisplayName("Rotation about 1")>
    <Units(eUnitType.Rotational)>
    <CValueRange(eValueType.GreaterThanOrEqualTo, 0.0)>
    Public Property R1 As cValueDouble
        Get
            Return _R1
        End Get
        Set(value As cValueDouble)
            _R1 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.R1))
        End Set
    End Property

    <DisplayName("Rotation about 2")>
    <Units(eUnitType.Rotational)>
    <CValueRange(eValueType.GreaterThanOrEqualTo, 0.0)>
    Public Property R2 As cValueDouble
        Get
            Return _R2
        End Get
        Set(value As cValueDouble)
            _R2 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.R2))
        End Set
    End Property

    <DisplayName("Rotation about 3")>
    <Units(eUnitType.Rotational)>
    <CValueRange(eValueType.GreaterThanOrEqualTo, 0.0)>
    Public Property R3 As cValueDouble
        Get
            Return _R3
        End Get
        Set(value As cValueDouble)
            _R3 = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.R3))
        End Set
    End Property

    ''' <summary>
    ''' Setting this also raises notifications for the two flags that depend on whether Delete is
    ''' chosen.
    ''' </summary>
    <Units(eUnitType.None)>
    Public Property ApplyOption() As eApplyOption
        Get
            Return _ApplyOption
        End Get
        Set(value As eApplyOption)
            _ApplyOption = value

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.ApplyOption))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.DeleteOptionNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.SpringTypeSimpleSelectedAndOptionDeleteNotSelected))

        End Set
    End Property


    ''' <summary>
    ''' A new command is built on each read. Its CanExecute depends only on the model lock and the
    ''' joint selection count, not on form values.
    ''' </summary>
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(Sub() Apply())
        End Get
    End Property

    Public ReadOnly Property CoupledSpringCommand As CoupledSpringCommandDelegate
        Get
            ' _SpringType is passed by value, so this instance keeps the type from when it was
            ' created. See the SpringType setter.
            Return New CoupledSpringCommandDelegate(Sub() ShowCoupledSpring(), _SpringType)
        End Get
    End Property
    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            Return New DelegateCommand(Sub() ResetFormToDefaultValues())
        End Get
    End Property


    ''' <summary>
    ''' Each label has three forms chosen by _CSysType. Any type other than IsLocal or IsGlobal gets
    ''' the plain X/Y/Z wording.
    ''' </summary>
    Public ReadOnly Property U1Text As String
        Get
            Select Case _CSysType
                Case eCSysType.IsLocal
                    Return GetTranslation("Translation 1")
                Case eCSysType.IsGlobal
                    Return GetTranslation("Translation Global X")
                Case Else
                    'IsOther
                    Return GetTranslation("Translation X")
            End Select
        End Get
    End Property
    Public ReadOnly Property U2Text As String
        Get
            Select Case _CSysType
                Case eCSysType.IsLocal
                    Return GetTranslation("Translation 2")
                Case eCSysType.IsGlobal
                    Return GetTranslation("Translation Global Y")
                Case Else
                    'IsOther
                    Return GetTranslation("Translation Y")
            End Select
        End Get
    End Property
    Public ReadOnly Property U3Text As String
        Get
            Select Case _CSysType
                Case eCSysType.IsLocal
                    Return GetTranslation("Translation 3")
                Case eCSysType.IsGlobal
                    Return GetTranslation("Translation Global Z")
                Case Else
                    'IsOther
                    Return GetTranslation("Translation Z")
            End Select
        End Get
    End Property
    Public ReadOnly Property R1Text As String
        Get
            Select Case _CSysType
                Case eCSysType.IsLocal
                    Return GetTranslation("Rotation about 1")
                Case eCSysType.IsGlobal
                    Return GetTranslation("Rotation about Global X")
                Case Else
                    'IsOther
                    Return GetTranslation("Rotation about X")
            End Select
        End Get
    End Property
    Public ReadOnly Property R2Text As String
        Get
            Select Case _CSysType
                Case eCSysType.IsLocal
                    Return GetTranslation("Rotation about 2")
                Case eCSysType.IsGlobal
                    Return GetTranslation("Rotation about Global Y")
                Case Else
                    'IsOther
                    Return GetTranslation("Rotation about Y")
            End Select
        End Get
    End Property
    Public ReadOnly Property R3Text As String
        Get
            Select Case _CSysType
                Case eCSysType.IsLocal
                    Return GetTranslation("Rotation about 3")
                Case eCSysType.IsGlobal
                    Return GetTranslation("Rotation about Global Z")
                Case Else
                    'IsOther
                    Return GetTranslation("Rotation about Z")
            End Select
        End Get
    End Property


    Public ReadOnly Property SpringTypeSimpleSelected As Boolean
        Get
            Return _SpringType = eSpringType.Simple
        End Get
    End Property
    ''' <summary>
    ''' Combined flag for controls that need both Simple mode and an add or replace action.
    ''' </summary>
    Public ReadOnly Property SpringTypeSimpleSelectedAndOptionDeleteNotSelected As Boolean
        Get
            Return _SpringType = eSpringType.Simple And (ApplyOption <> eApplyOption.Delete)
        End Get
    End Property
    Public ReadOnly Property SpringTypeCoupledSelected As Boolean
        Get
            Return _SpringType = eSpringType.Coupled
        End Get
    End Property
    Public ReadOnly Property DeleteOptionNotSelected As Boolean
        Get
            Return ApplyOption <> eApplyOption.Delete
        End Get
    End Property


    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignJointSprings"
        End Get
    End Property


    Public ReadOnly Property txtAssignJointSprings As String
        Get
            Return GetTranslation("Assign Joint Springs")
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
    Public ReadOnly Property txtAdvancedCoupled6x6Spring As String
        Get
            Return GetTranslation("Advanced - Coupled 6x6 Spring")
        End Get
    End Property
    Public ReadOnly Property txtModifyShowAdvancedSpringStiffness As String
        Get
            Return GetTranslation("Modify/Show Advanced Spring Stiffness...")
        End Get
    End Property
    Public ReadOnly Property txtSpringCoordinateSystem As String
        Get
            Return GetTranslation("Spring Coordinate System")
        End Get
    End Property
    Public ReadOnly Property txtDirection As String
        Get
            Return GetTranslation("Direction")
        End Get
    End Property
    Public ReadOnly Property txtSimpleSpringStiffness As String
        Get
            Return GetTranslation("Simple Spring Stiffness")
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
    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return 361
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return 385
        End Get
    End Property

    ''' <summary>
    ''' Raises notifications for the six diagonal values when the units change. Only these six are
    ''' exposed as properties.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()

        OnPropertyChanged(U1)
        OnPropertyChanged(U2)
        OnPropertyChanged(U3)
        OnPropertyChanged(R1)
        OnPropertyChanged(R2)
        OnPropertyChanged(R3)

    End Sub

    ''' <summary>
    ''' Resolves _SelectedCSysName to an index. A case-insensitive match with "Local" gives -1, and
    ''' any other name goes through GetIndex. Index 1 is treated as the global system. For example,
    ''' "local" gives -1 and IsLocal, index 1 gives IsGlobal, and index 3 gives IsOther.
    ''' </summary>
    Private Sub CSysWasChanged()

        If StrCompX(_SelectedCSysName, _LocalText, CompareMethod.Text) = 0 Then
            _CSys = -1
        Else
            _CSys = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, _SelectedCSysName)
        End If

        If _CSys = -1 Then
            _CSysType = eCSysType.IsLocal
        ElseIf _CSys = 1 Then
            _CSysType = eCSysType.IsGlobal
        Else
            _CSysType = eCSysType.IsOther
        End If

        ' The label properties are computed, so bindings only refresh when these notifications are
        ' raised.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.U1Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.U2Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.U3Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.R1Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.R2Text))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.R3Text))

    End Sub

    ''' <summary>
    ''' Rebuilds the list while trying to keep the current name. It then recomputes _CSys, because
    ''' the name's index may have moved or the system may be gone.
    ''' </summary>
    Private Sub CoordSystemsChanged()
        UpdateCSysNameList(_SelectedCSysName)
        CSysWasChanged()
    End Sub
    ''' <summary>
    ''' Rebuilds the selectable names from the current data. "Local" comes first, then every alive
    ''' system. csysList keeps all systems, including ones that are not alive, so positions match
    ''' the data's own numbering.
    ''' </summary>
    Private Sub UpdateCSysNameList(Optional ByVal desiredSelectedName As String = "")
        Dim csysList As New List(Of String)

        _CSysNameList.Clear()

        CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)

        'items not "alive" are to be dropped from list
        _CSysNameList.Add(_LocalText)
        ' The data's coordinate systems are numbered from 1 to NumberCoordSystems.
        For count As Integer = 1 To SAPData.NumberCoordSystems
            csysList.Add(SAPData.CoordSystem(count).csname)
            If SAPData.CoordSystem(count).alive Then _CSysNameList.Add(SAPData.CoordSystem(count).csname)
        Next count

        fFormBaseZero.SortListBoxLabels(_CSysNameList)

        'update reference index...
        If _CSysNameList.Count > 0 Then
            ReDim _CSysIndexList(_CSysNameList.Count - 1)
            For count As Integer = 0 To _CSysNameList.Count - 1
                ' Maps each displayed name to its 1-based position among all systems. For example,
                ' with systems GLOBAL, A (not alive) and B, csysList is [GLOBAL, A, B], so GLOBAL
                ' maps to 1 and B to 3. "Local" is not in csysList, so IndexOf gives -1 and it
                ' maps to 0. If names repeat, IndexOf takes the first match.
                _CSysIndexList(count) = csysList.IndexOf(_CSysNameList(count)) + 1 'to be consistent with older implementation...
            Next count
        Else
            ReDim _CSysIndexList(0)
        End If

        'select an item
        If _CSysNameList.Count > 0 Then
            ' Keeps the requested name only if it survived the rebuild. Otherwise the first entry
            ' of the sorted list is selected. This changes only the name; _CSys is not recomputed
            ' here.
            If desiredSelectedName <> "" AndAlso _CSysNameList.Contains(desiredSelectedName) Then
                _SelectedCSysName = desiredSelectedName
            Else
                _SelectedCSysName = _CSysNameList(0)
            End If
        Else
            _SelectedCSysName = Nothing
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.SelectedCSysName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.CSysNameList))
    End Sub


    ''' <summary>
    ''' Used by the base class as the count of selected objects. For this dialog those are point
    ''' objects.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedPointObjects
    End Function

    ''' <summary>
    ''' Restores defaults: Simple type, Local system, all stiffnesses zero and Replace. Off-diagonal
    ''' terms exist only in the Shared fields, so those are zeroed there. The six diagonal Shared
    ''' values are not touched here; the next SaveSharedData overwrites them from the zeroed fields.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        _SpringType = eSpringType.Simple
        ' _CSys and _SelectedCSysName are set together so CSysWasChanged resolves to Local and
        ' recomputes the labels.
        _CSys = -1
        _SelectedCSysName = _LocalText
        CSysWasChanged()
        _U1.Value = 0.0
        SavedU1U2 = 0.0
        SavedU1U3 = 0.0
        SavedU1R1 = 0.0
        SavedU1R2 = 0.0
        SavedU1R3 = 0.0

        _U2.Value = 0.0
        SavedU2U3 = 0.0
        SavedU2R1 = 0.0
        SavedU2R2 = 0.0
        SavedU2R3 = 0.0

        _U3.Value = 0.0
        SavedU3R1 = 0.0
        SavedU3R2 = 0.0
        SavedU3R3 = 0.0

        _R1.Value = 0.0
        SavedR1R2 = 0.0
        SavedR1R3 = 0.0

        _R2.Value = 0.0
        SavedR2R3 = 0.0

        _R3.Value = 0.0
        _ApplyOption = eApplyOption.Replace

        ' The backing fields were set directly, bypassing the property setters, so every bound
        ' property and flag is notified here.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.SpringType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.SelectedCSysName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.U1))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.U2))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.U3))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.R1))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.R2))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.R3))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.ApplyOption))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.SpringTypeSimpleSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.SpringTypeSimpleSelectedAndOptionDeleteNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.SpringTypeCoupledSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.DeleteOptionNotSelected))

        'update commands
        CoupledSpringCommand.RaiseCanExecuteChanged()
        'update all properties of commands
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.CoupledSpringCommand))
    End Sub

    ''' <summary>
    ''' Stores only the type, coordinate index, six diagonal values and apply option. The fifteen
    ''' coupling terms are written only by ShowCoupledSpring and ResetFormToDefaultValues. The
    ''' Shared fields are what Apply and the next instance read.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedSpringType = _SpringType

        SavedCSys = _CSys
        SavedU1 = _U1.Value
        SavedU2 = _U2.Value
        SavedU3 = _U3.Value
        SavedR1 = _R1.Value
        SavedR2 = _R2.Value
        SavedR3 = _R3.Value
        SavedApplyOption = _ApplyOption

    End Sub

    ''' <summary>
    ''' Saves first so the coupled dialog starts from the current diagonal values, not stale ones.
    ''' </summary>
    Private Sub ShowCoupledSpring()
        SaveSharedData()

        ' Indices 1 to 21 hold the upper triangle of the symmetric 6x6 matrix. Index 0 is left
        ' unused.
        Dim springStiffness(21) As Double

        FillCoupledSpringStiffnessArray(springStiffness)

        ' ViewCancelled is checked straight after construction. If it is set, nothing is copied
        ' back and the Shared values stay as they were.
        Dim coupledViewModel As New AssignJointSpringsCoupledViewModel(Me, springStiffness, _CSysType, _ActualViewAction)
        If coupledViewModel.ViewCancelled Then

        Else
            ' On acceptance, all 21 terms are taken from the coupled view model's Shared fields.
            ' The six diagonal terms are also copied into this form's fields.
            SavedU1 = AssignJointSpringsCoupledViewModel.SavedU1
            SavedU1U2 = AssignJointSpringsCoupledViewModel.SavedU1U2
            SavedU2 = AssignJointSpringsCoupledViewModel.SavedU2
            SavedU1U3 = AssignJointSpringsCoupledViewModel.SavedU1U3
            SavedU2U3 = AssignJointSpringsCoupledViewModel.SavedU2U3
            SavedU3 = AssignJointSpringsCoupledViewModel.SavedU3
            SavedU1R1 = AssignJointSpringsCoupledViewModel.SavedU1R1
            SavedU2R1 = AssignJointSpringsCoupledViewModel.SavedU2R1
            SavedU3R1 = AssignJointSpringsCoupledViewModel.SavedU3R1
            SavedR1 = AssignJointSpringsCoupledViewModel.SavedR1
            SavedU1R2 = AssignJointSpringsCoupledViewModel.SavedU1R2
            SavedU2R2 = AssignJointSpringsCoupledViewModel.SavedU2R2
            SavedU3R2 = AssignJointSpringsCoupledViewModel.SavedU3R2
            SavedR1R2 = AssignJointSpringsCoupledViewModel.SavedR1R2
            SavedR2 = AssignJointSpringsCoupledViewModel.SavedR2
            SavedU1R3 = AssignJointSpringsCoupledViewModel.SavedU1R3
            SavedU2R3 = AssignJointSpringsCoupledViewModel.SavedU2R3
            SavedU3R3 = AssignJointSpringsCoupledViewModel.SavedU3R3
            SavedR1R3 = AssignJointSpringsCoupledViewModel.SavedR1R3
            SavedR2R3 = AssignJointSpringsCoupledViewModel.SavedR2R3
            SavedR3 = AssignJointSpringsCoupledViewModel.SavedR3

            _U1.Value = SavedU1
            _U2.Value = SavedU2
            _U3.Value = SavedU3
            _R1.Value = SavedR1
            _R2.Value = SavedR2
            _R3.Value = SavedR3
        End If
    End Sub

    ''' <summary>
    ''' ApplyCommand is rebuilt on each read. The notification makes bindings fetch a new instance
    ''' and re-query CanExecute.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignJointSpringsViewModel) obj.ApplyCommand))
    End Sub


    ''' <summary>
    ''' Runs only if there is no view or the view validates. It then saves the form and sends the
    ''' Shared values, never the fields directly.
    ''' </summary>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)

        If _View Is Nothing OrElse ValidateView(_View) Then
            SaveSharedData()

            ' The upper triangle is stored column by column over degrees of freedom 1 to 6 (U1,
            ' U2, U3, R1, R2, R3). Term (i, j) with i <= j goes to slot j*(j-1)/2 + i. So diagonal
            ' k is at slot k*(k+1)/2 (slots 1, 3, 6, 10, 15, 21). For example, U2R1 (i=2, j=4)
            ' goes to slot 6 + 2 = 8.
            Dim springStiffness(21) As Double 'initialized to zero
            ' In Simple mode only the diagonal slots are filled and the coupling slots stay zero.
            ' The saved coupling terms are kept but not sent.
            If SavedSpringType = eSpringType.Simple Then
                springStiffness(1) = SavedU1
                springStiffness(3) = SavedU2
                springStiffness(6) = SavedU3
                springStiffness(10) = SavedR1
                springStiffness(15) = SavedR2
                springStiffness(21) = SavedR3
            Else
                springStiffness(1) = SavedU1
                springStiffness(2) = SavedU1U2
                springStiffness(3) = SavedU2
                springStiffness(4) = SavedU1U3
                springStiffness(5) = SavedU2U3
                springStiffness(6) = SavedU3
                springStiffness(7) = SavedU1R1
                springStiffness(8) = SavedU2R1
                springStiffness(9) = SavedU3R1
                springStiffness(10) = SavedR1
                springStiffness(11) = SavedU1R2
                springStiffness(12) = SavedU2R2
                springStiffness(13) = SavedU3R2
                springStiffness(14) = SavedR1R2
                springStiffness(15) = SavedR2
                springStiffness(16) = SavedU1R3
                springStiffness(17) = SavedU2R3
                springStiffness(18) = SavedU3R3
                springStiffness(19) = SavedR1R3
                springStiffness(20) = SavedR2R3
                springStiffness(21) = SavedR3
            End If

            ' SavedCSys is -1 for Local, or a 1-based system index as resolved by CSysWasChanged.
            CallBackDefinitions.AssignJointSprings(SavedCSys, springStiffness, SavedApplyOption)

        End If
    End Sub

    ''' <summary>
    ''' Uses the same slot layout as Apply's coupled branch. Arrays are reference types, so writes
    ''' through this ByVal parameter reach the caller's array.
    ''' </summary>
    Private Sub FillCoupledSpringStiffnessArray(ByVal springStiffness() As Double)
        springStiffness(1) = SavedU1
        springStiffness(2) = SavedU1U2
        springStiffness(3) = SavedU2
        springStiffness(4) = SavedU1U3
        springStiffness(5) = SavedU2U3
        springStiffness(6) = SavedU3
        springStiffness(7) = SavedU1R1
        springStiffness(8) = SavedU2R1
        springStiffness(9) = SavedU3R1
        springStiffness(10) = SavedR1
        springStiffness(11) = SavedU1R2
        springStiffness(12) = SavedU2R2
        springStiffness(13) = SavedU3R2
        springStiffness(14) = SavedR1R2
        springStiffness(15) = SavedR2
        springStiffness(16) = SavedU1R3
        springStiffness(17) = SavedU2R3
        springStiffness(18) = SavedU3R3
        springStiffness(19) = SavedR1R3
        springStiffness(20) = SavedR2R3
        springStiffness(21) = SavedR3
    End Sub



    ''' <summary>
    ''' Connects a text box to one of the six diagonal values by property name. Each is linked to
    ''' the matching TYSpring property, its Shared value and its backing field. Returns True when
    ''' the name was handled, and False for a null box or any other name.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, ByVal propertyName As String) As Boolean

        If oneTextBox Is Nothing Then
            Return False
        End If

        Dim className As Type = GetType(TYSpring) 'to identify the entity type

        Select Case propertyName
            Case "U1"
                Dim delegProperty As String = cReflectionHelper.GetPropertyName(Function(obj As TYSpring) obj.U1)
                SetTextBoxDouble(oneTextBox, propertyName, className, delegProperty, SavedU1, _U1)
                Return True
            Case "U2"
                Dim delegProperty As String = cReflectionHelper.GetPropertyName(Function(obj As TYSpring) obj.U2)
                SetTextBoxDouble(oneTextBox, propertyName, className, delegProperty, SavedU2, _U2)
                Return True
            Case "U3"
                Dim delegProperty As String = cReflectionHelper.GetPropertyName(Function(obj As TYSpring) obj.U3)
                SetTextBoxDouble(oneTextBox, propertyName, className, delegProperty, SavedU3, _U3)
                Return True
            Case "R1"
                Dim delegProperty As String = cReflectionHelper.GetPropertyName(Function(obj As TYSpring) obj.R1)
                SetTextBoxDouble(oneTextBox, propertyName, className, delegProperty, SavedR1, _R1)
                Return True
            Case "R2"
                Dim delegProperty As String = cReflectionHelper.GetPropertyName(Function(obj As TYSpring) obj.R2)
                SetTextBoxDouble(oneTextBox, propertyName, className, delegProperty, SavedR2, _R2)
                Return True
            Case "R3"
                Dim delegProperty As String = cReflectionHelper.GetPropertyName(Function(obj As TYSpring) obj.R3)
                SetTextBoxDouble(oneTextBox, propertyName, className, delegProperty, SavedR3, _R3)
                Return True

            Case Else
                Return False
        End Select

    End Function


    ''' <summary>
    ''' Enables Apply only while the model is unlocked and at least one point object is selected.
    ''' </summary>
    Public Class AssignCommandDelegate
        Inherits DelegateCommand

        Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return ViewModelBase.ModelIsUnlockedShared AndAlso SAPData.NumberSelectedPointObjects > 0
        End Function

    End Class

    ''' <summary>
    ''' Enables the coupled-matrix command only while the model is unlocked and the spring type held
    ''' by this instance is Coupled.
    ''' </summary>
    Public Class CoupledSpringCommandDelegate
        Inherits DelegateCommand

        Private _SpringType As eSpringType

        Sub New(ByVal action As Action, ByVal SpringType As eSpringType)
            MyBase.New(action)
            _SpringType = SpringType
        End Sub

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return ViewModelBase.ModelIsUnlockedShared AndAlso _SpringType = eSpringType.Coupled
        End Function

    End Class


#Region "Variables"
    Private _SpringType As eSpringType
    Private _CSys As Integer
    Private _U1 As cValueDouble
    Private _U1U2 As cValueDouble
    Private _U1U3 As cValueDouble
    Private _U1R1 As cValueDouble
    Private _U1R2 As cValueDouble
    Private _U1R3 As cValueDouble
    Private _U2 As cValueDouble
    Private _U2U3 As cValueDouble
    Private _U2R1 As cValueDouble
    Private _U2R2 As cValueDouble
    Private _U2R3 As cValueDouble
    Private _U3 As cValueDouble
    Private _U3R1 As cValueDouble
    Private _U3R2 As cValueDouble
    Private _U3R3 As cValueDouble
    Private _R1 As cValueDouble
    Private _R1R2 As cValueDouble
    Private _R1R3 As cValueDouble
    Private _R2 As cValueDouble
    Private _R2R3 As cValueDouble
    Private _R3 As cValueDouble
    Private _ApplyOption As eApplyOption

    'names are those from the end user
    Private _CSysNameList As New List(Of String)

    ''' <summary>
    ''' Each entry pairs with _CSysNameList at the same position. It holds that name's 1-based index
    ''' among all systems, with 0 for "Local".
    ''' </summary>
    Private _CSysIndexList() As Integer 'list of used global index (SAP2000/ETABS core) corresponding to end user names

    'current selected names are those from the end user
    Private _SelectedCSysName As String

    Private _CSysType As eCSysType 'needed only for displaying dynamically selected direction label

#End Region


#Region "Variables from last state"

    ''' <summary>
    ''' These are Shared, so they last across dialog instances for the life of the process. Defaults
    ''' are Simple, Local (-1), all zeros and Replace.
    ''' </summary>
    Private Shared SavedSpringType As eSpringType = eSpringType.Simple
    Private Shared SavedCSys As Integer = -1
    Private Shared SavedU1 As Double = 0.0
    Private Shared SavedU1U2 As Double = 0.0
    Private Shared SavedU1U3 As Double = 0.0
    Private Shared SavedU1R1 As Double = 0.0
    Private Shared SavedU1R2 As Double = 0.0
    Private Shared SavedU1R3 As Double = 0.0
    Private Shared SavedU2 As Double = 0.0
    Private Shared SavedU2U3 As Double = 0.0
    Private Shared SavedU2R1 As Double = 0.0
    Private Shared SavedU2R2 As Double = 0.0
    Private Shared SavedU2R3 As Double = 0.0
    Private Shared SavedU3 As Double = 0.0
    Private Shared SavedU3R1 As Double = 0.0
    Private Shared SavedU3R2 As Double = 0.0
    Private Shared SavedU3R3 As Double = 0.0
    Private Shared SavedR1 As Double = 0.0
    Private Shared SavedR1R2 As Double = 0.0
    Private Shared SavedR1R3 As Double = 0.0
    Private Shared SavedR2 As Double = 0.0
    Private Shared SavedR2R3 As Double = 0.0
    Private Shared SavedR3 As Double = 0.0
    Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace

#End Region
End Class
End Namespace
