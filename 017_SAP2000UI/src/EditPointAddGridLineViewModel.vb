' Drives a dialog that adds grid lines through the selected points, using a chosen coordinate
' system, an orientation and, for one orientation, an angle. The coordinate-system list,
' selection, orientation and angle are held in instance fields. They are seeded from Shared
' "Saved" fields when the view model is built and copied back to them before each apply. Whenever
' the selected system, the present system or the set of systems changes, CoordSystemWasChanged
' reads the system's type, sets the cylindrical and general-grid flags and remaps the orientation
' to one that type allows. Apply then sends the system name, a numeric orientation and the angle
' to the database callback.
Imports System.Windows
Imports System.Windows.Controls
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase

Namespace SAP2000UI
Public Class EditPointAddGridLineViewModel
    Inherits ViewModelBaseEdit

#Region "Properties"

#Region "Data Bound"
    ''' <summary>
    ''' Built by UpdateCoordSystemNameList: the translated display-system entry plus the name of
    ''' each alive coordinate system, sorted; it is cleared and refilled on every rebuild.
    ''' </summary>
    Private _CSysNameList As List(Of String) = New List(Of String)
    Private _SelectedCSysName As String
    Private _Orientation As eOrientation
    Private _Angle As cValueDouble

    'Saved Data
    Private Shared SavedSelectedCSysName As String = ""
    ''' <summary>
    ''' Shared, so these values carry over from one instance of this view model to the next; they
    ''' are written only by SaveSharedData. An empty SavedSelectedCSysName means the display-system
    ''' entry is used.
    ''' </summary>
    Private Shared SavedOrientation As eOrientation = eOrientation.ConstantX
    Private Shared SavedAngle As Double = 0

#End Region 'Data Bound


#Region "Editable Properties"
    'Hidden Variable
    Private _IsCylindricalCSys As Boolean
    ''' <summary>
    ''' Set by CoordSystemWasChanged when the selected system's CoordType is 2, and cleared for
    ''' types 1 and 3.
    ''' </summary>
    Public ReadOnly Property IsCylindricalCSys() As Boolean
        Get
            Return _IsCylindricalCSys
        End Get
    End Property

    Private _IsGeneralGridCSys As Boolean
    Public ReadOnly Property IsGeneralGridCSys() As Boolean
        Get
            Return _IsGeneralGridCSys
        End Get
    End Property

    ''' <summary>
    ''' Derived from _Orientation, so every path that changes the orientation also raises a change
    ''' for this property.
    ''' </summary>
    Public ReadOnly Property AtAngleSelected As Boolean
        Get
            Return _Orientation = eOrientation.AtAngle
        End Get
    End Property

    ''' <summary>
    ''' True only for a system with CoordType 3 whose orientation is not AtAngle; for any other
    ''' system type the angle option is treated as unavailable.
    ''' </summary>
    Public ReadOnly Property AtAngleVisibleAndNotSelected As Boolean
        Get
            Return _IsGeneralGridCSys AndAlso Not _Orientation = eOrientation.AtAngle
        End Get
    End Property

#End Region 'Editable Properties

#Region "Table Properties"

#End Region 'Table Properties


#End Region 'Properties

#Region "Enumerations"

    ''' <summary>
    ''' Values 5 and 6 are the cylindrical counterparts of 1 and 2, and Apply converts them back to
    ''' 1 and 2 by subtracting 4.
    ''' </summary>
    Public Enum eOrientation
        <EditPointAddGridLineViewModel.cDescription("Constant X")> ConstantX = 1
        <EditPointAddGridLineViewModel.cDescription("Constant Y")> ConstantY = 2
        <EditPointAddGridLineViewModel.cDescription("Constant Z")> ConstantZ = 3
        <EditPointAddGridLineViewModel.cDescription("at Angle")> AtAngle = 4
        <EditPointAddGridLineViewModel.cDescription("Circumferential")> Circumferential = 5
        <EditPointAddGridLineViewModel.cDescription("Radial")> Radial = 6
    End Enum

    ''' <summary>
    ''' Passes the description text to the base attribute and reports this view model's type through
    ''' MyType.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(EditPointAddGridLineViewModel)
            End Get
        End Property
    End Class

#End Region 'Enumerations

#Region "Constructor"
    Public Sub New()
        MyBase.New(eViewAction.NotSpecified)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' _CurrentDisplaySystemText must be set first, because the name list inserts that text as an
    ''' entry and the selection logic compares against it.
    ''' </summary>
    Private Sub DoNewActions()
        _CurrentDisplaySystemText = GetTranslation("Current Display System")
        'Load from SharedData into "working" data
        _SelectedCSysName = SavedSelectedCSysName ' Saved value could be "" which means we'll use display system
        _Orientation = SavedOrientation

        ' Passes the saved name as the desired selection, so it is kept if that system still
        ' exists; otherwise the display-system entry is chosen, and failing that, the first name.
        UpdateCoordSystemNameList(_SelectedCSysName)

        'Sets form view
        CreateView(ViewEnum.EditPointAddGridLine, Nothing)

        ' Runs after the list and view exist, so the type flags are set and a saved orientation
        ' the system's type does not allow is remapped before the user sees it.
        CoordSystemWasChanged()

        'Subscribe to events 
        AddHandler ZENLELIX.Core.UI.ViewModelBase.PresentCoordSystemChanged, AddressOf PresentCoordSystemWasChanged
        ' Both handlers stay attached until RemoveEventHandlers detaches the same pair.
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged

    End Sub

    ''' <summary>
    ''' Must mirror the AddHandler calls in DoNewActions; the shared PresentCoordSystemChanged event
    ''' would otherwise keep calling into a closed dialog.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        RemoveHandler ZENLELIX.Core.UI.ViewModelBase.PresentCoordSystemChanged, AddressOf PresentCoordSystemWasChanged
        RemoveHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
    End Sub

#End Region 'Constructor

#Region "IDisposable Support"
#End Region 'IDisposable Support

#Region "Data Bound"
    Private _CurrentDisplaySystemText As String
    Public ReadOnly Property CSysNameList() As List(Of String)
        Get
            'Need to create new list otherwise get "WPF and Win32 Interoperation" error
            Dim Temp As List(Of String) = New List(Of String)
            ' The returned list is a new copy on every read, so changes made to it never reach
            ' _CSysNameList.
            For LoopX As Integer = 0 To _CSysNameList.Count - 1
                Temp.Add(_CSysNameList.Item(LoopX))
            Next
            Return Temp
        End Get
    End Property

    Public Property SelectedCSysName() As String
        Get
            Return _SelectedCSysName
        End Get
        Set(ByVal value As String)
            _SelectedCSysName = value
            ' A new selection can change the system type, so the flags and the orientation are
            ' recomputed on every assignment.
            CoordSystemWasChanged()
        End Set
    End Property

    Public Property Orientation() As eOrientation
        Get
            Return _Orientation
        End Get
        Set(ByVal Value As eOrientation)
            ' Both AtAngle properties are derived from _Orientation, so their notifications are
            ' raised together with the orientation's.
            _Orientation = Value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, eOrientation)(Function(obj) obj.Orientation))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, Boolean)(Function(obj) obj.AtAngleSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, Boolean)(Function(obj) obj.AtAngleVisibleAndNotSelected))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.Angle),
    MultiValueConverter(GetType(TextBoxUnitConverter)),
    Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property Angle As cValueDouble
        Get
            Return _Angle
        End Get
        Set(ByVal Value As cValueDouble)
            _Angle = Value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, cValueDouble)(Function(obj) obj.Angle))
        End Set
    End Property



#End Region 'Data Bound

#Region "Command Properties"

    ''' <summary>
    ''' Each read builds a new command instance; UpdateApply relies on the Orientation-style
    ''' property notification so the binding fetches a fresh command and re-queries CanExecute.
    ''' </summary>
    Public ReadOnly Property ApplyCommand() As ApplyCommandDelegate
        Get
            Return New ApplyCommandDelegate(Sub() Apply())
        End Get
    End Property

    Public Class ApplyCommandDelegate : Inherits DelegateCommand
        Public Sub New(ByVal action As System.Action)
            MyBase.New(action)
        End Sub

        ''' <summary>
        ''' Apply is enabled only while the model is unlocked and at least one point object is
        ''' selected; with zero selected points the command stays disabled.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedPointObjects > 0
        End Function
    End Class

    Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

#End Region 'Command Properties

#Region "Methods"
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AddGridLinesatSelectedPoints"
        End Get
    End Property

    Public ReadOnly Property txtAddGridLinesatSelectedPoints As String
        Get
            Return GetTranslation("Add Grid Lines at Selected Points")
        End Get
    End Property

    Public ReadOnly Property txtOrientation As String
        Get
            Return GetTranslation("Orientation")
        End Get
    End Property

    Public ReadOnly Property txtConstantX As String
        Get
            Return GetTranslation("Constant X")
        End Get
    End Property

    Public ReadOnly Property txtConstantY As String
        Get
            Return GetTranslation("Constant Y")
        End Get
    End Property

    Public ReadOnly Property txtConstantZ As String
        Get
            Return GetTranslation("Constant Z")
        End Get
    End Property

    Public ReadOnly Property txtatAngle As String
        Get
            Return GetTranslation("at Angle")
        End Get
    End Property

    Public ReadOnly Property txtCircumferential As String
        Get
            Return GetTranslation("Circumferential")
        End Get
    End Property

    Public ReadOnly Property txtRadial As String
        Get
            Return GetTranslation("Radial")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.EditPointAddGridLine
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.EditPointAddGridLine
        End Get
    End Property

    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(Angle)
        Angle.Value = Angle.Value 'Needed because other objects change _Angle (converter does "Changed", accept changes, and invalidate data on "Cancel")
    End Sub

    ''' <summary>
    ''' Reports selected point objects, matching the check in ApplyCommandDelegate.CanExecute.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedPointObjects
    End Function

    ''' <summary>
    ''' Selects the display-system entry (case-insensitive match), ConstantX and an angle of 0, then
    ''' raises every affected property so the view repaints.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        'Mirror defaults in "Define > Grid Lines logic

        'Changes _CSysName to "Current Display System"
        For LoopX As Integer = 0 To _CSysNameList.Count - 1
            ' If no entry matches, the loop leaves the previous selection unchanged.
            If StrCompX(_CSysNameList.Item(LoopX), _CurrentDisplaySystemText, CompareMethod.Text) = 0 Then
                _SelectedCSysName = _CSysNameList.Item(LoopX)
                Exit For
            End If
        Next LoopX

        ' Called after the orientation is reset, so its remapping acts on ConstantX.
        _Orientation = eOrientation.ConstantX
        CoordSystemWasChanged()
        _Angle.Value = 0

        'Repaint property values
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, String)(Function(obj) obj.SelectedCSysName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, eOrientation)(Function(obj) obj.Orientation))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, Boolean)(Function(obj) obj.AtAngleSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, Boolean)(Function(obj) obj.AtAngleVisibleAndNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, cValueDouble)(Function(obj) obj.Angle))
    End Sub

    Private Sub PresentCoordSystemWasChanged()
        CoordSystemWasChanged()
    End Sub

    Private Sub CoordSystemWasChanged()
        Dim iCoordSystem As Integer = 1
        ' The display-system entry is resolved to the present system's index. Any other name is
        ' looked up by name among SAPData.NumberCoordSystems entries. iCoordSystem starts at 1 for
        ' the case where neither call changes it.
        If _SelectedCSysName = _CurrentDisplaySystemText Then
            CallBackDefinitions.GetPresentCoordSystem(iCoordSystem)
        Else
            iCoordSystem = CallBackDefinitions.GetIndex("CoordSystem",
                                                SAPData.NumberCoordSystems, _SelectedCSysName)
        End If

        ' CoordType 1 clears both flags, 2 sets only the cylindrical flag and 3 sets only the
        ' general-grid flag; any other value leaves both flags as they were.
        Select Case SAPData.CoordSystem(iCoordSystem).CoordType
            Case 1
                _IsCylindricalCSys = False
                _IsGeneralGridCSys = False
            Case 2
                _IsCylindricalCSys = True
                _IsGeneralGridCSys = False
            Case 3
                _IsCylindricalCSys = False
                _IsGeneralGridCSys = True
        End Select
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, Boolean)(Function(obj) obj.IsCylindricalCSys))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, Boolean)(Function(obj) obj.IsGeneralGridCSys))

        'Logic from PropertiesView.vb line 9-9-15) in origional code
        If _IsCylindricalCSys Then
            ' Maps between the two orientation families so the choice stays meaningful. ConstantX
            ' and ConstantY become Circumferential and Radial on a cylindrical system and back
            ' again otherwise. For example, Radial (6) on a type-1 system becomes ConstantY (2),
            ' and ConstantZ (3) is left alone on every type.
            If _Orientation = eOrientation.ConstantX Then _Orientation = eOrientation.Circumferential
            If _Orientation = eOrientation.ConstantY Then _Orientation = eOrientation.Radial
        Else
            If _Orientation = eOrientation.Circumferential Then _Orientation = eOrientation.ConstantX
            If _Orientation = eOrientation.Radial Then _Orientation = eOrientation.ConstantY
        End If
        'Logic from PropertiesView.vb lines 21-24 in original code
        If Not _IsGeneralGridCSys AndAlso _Orientation = eOrientation.AtAngle Then
            ' Reached only when AtAngle is selected on a system that is not type 3. The
            ' orientation then falls back to the first choice of that system's family.
            If _IsCylindricalCSys Then
                _Orientation = eOrientation.Circumferential
            Else
                _Orientation = eOrientation.ConstantX
            End If
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, eOrientation)(Function(obj) obj.Orientation))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, Boolean)(Function(obj) obj.AtAngleSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, Boolean)(Function(obj) obj.AtAngleVisibleAndNotSelected))
    End Sub

    Private Sub CoordSystemsChanged()
        UpdateCoordSystemNameList(_SelectedCSysName)
        CoordSystemWasChanged()
    End Sub

    Private Sub UpdateCoordSystemNameList(Optional ByVal desiredSelectedName As String = "")
        'Fills in _CSysNameList
        _CSysNameList.Clear()
        ' Refreshes SAPData's coordinate-system table before the names are read, so the list
        ' reflects current model data.
        CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)
        _CSysNameList.Add(_CurrentDisplaySystemText)
        For iCoordSystem As Integer = 1 To SAPData.NumberCoordSystems
            If SAPData.CoordSystem(iCoordSystem).alive Then
                _CSysNameList.Add(SAPData.CoordSystem(iCoordSystem).csname)
            End If
        Next
        ' The display-system entry is sorted along with the real names, so it is not guaranteed to
        ' stay at index 0.
        fFormBaseZero.SortListBoxLabels(_CSysNameList)

        If _CSysNameList.Count > 0 Then
            'Try to find if _SelectedCSysName is in CSysNameList()
            Dim NewSelectedCoordSys As String = "" 'Defaulting
            ' The selection priority is the desired name, then the saved name, then the
            ' display-system entry, then the first name. An empty desired name skips straight to
            ' the saved-name check.
            If Not desiredSelectedName = "" AndAlso _CSysNameList.Contains(desiredSelectedName) Then
                NewSelectedCoordSys = desiredSelectedName
            ElseIf Not SavedSelectedCSysName = "" AndAlso _CSysNameList.Contains(SavedSelectedCSysName) Then
                NewSelectedCoordSys = SavedSelectedCSysName
            End If

            'Show NewSelectedCoordSys if we found it
            If Not NewSelectedCoordSys = "" Then
                _SelectedCSysName = NewSelectedCoordSys
            Else
                'If NewSelectedCoordSys is not in list of names, select the current display system
                Dim Found As Boolean = False
                ' Case-insensitive match against the translated display-system text; if sorting or
                ' comparison finds no match, the first entry in the sorted list is used.
                For Loopx As Integer = 0 To _CSysNameList.Count - 1
                    If StrCompX(_CSysNameList(Loopx), _CurrentDisplaySystemText, CompareMethod.Text) = 0 Then
                        _SelectedCSysName = _CSysNameList(Loopx)
                        Found = True
                        Exit For
                    End If
                Next
                'If Display System is deleted or renamed just pick the first coordinate system in the list
                If Not Found Then _SelectedCSysName = _CSysNameList(0)
            End If
        Else
            _SelectedCSysName = Nothing
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, String)(Function(obj) obj.SelectedCSysName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, List(Of String))(Function(obj) obj.CSysNameList))
    End Sub

    ''' <summary>
    ''' Apply reads only these Shared fields, so this must run before the database call or stale
    ''' values would be sent.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        'Save data to "Saved" variables
        SavedSelectedCSysName = _SelectedCSysName
        SavedOrientation = _Orientation
        SavedAngle = _Angle.Value
    End Sub

    ''' <summary>
    ''' Raises CanExecuteChanged and then renotifies ApplyCommand, so the button re-evaluates the
    ''' unlocked and point-selection conditions.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, ApplyCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        Dim iCoordSystem As Integer
        ' With no view, nothing is validated and the apply proceeds; with a view, any failed
        ' validation rule skips both the save and the database call.
        If _View Is Nothing OrElse ValidateView(_View) Then
            SaveSharedData()

            ' The display-system entry is replaced by the present system's real name, because only
            ' actual system names are passed to the database.
            Dim CoordSys As String = SavedSelectedCSysName
            If CoordSys = _CurrentDisplaySystemText Then
                CallBackDefinitions.GetPresentCoordSystem(iCoordSystem)
                CoordSys = SAPData.CoordSystem(iCoordSystem).csname
            End If

            Dim Orientation As Integer = SavedOrientation
            ' Folds the cylindrical values onto the Cartesian codes: Circumferential 5 becomes 1
            ' and Radial 6 becomes 2, while 1 to 4 pass through unchanged. The system name carries
            ' the distinction.
            If Orientation > 4 Then Orientation -= 4
            'Call Database
            CallBackDefinitions.EditPointAddGridLine(CoordSys, Orientation, SavedAngle)
        End If
    End Sub

    ''' <summary>
    ''' Returns False for a null text box or any property other than "Angle"; for "Angle" it
    ''' delegates setup to SetTextBoxDouble and returns True.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, ByVal propertyName As String) As Boolean
        If oneTextBox Is Nothing Then
            Return False
        End If

        Dim classType As Type = GetType(EditPointAddGridLineViewModel)

        Select Case propertyName
            Case "Angle"
                Dim fullPropertyName As String = cReflectionHelper.GetPropertyName(Of EditPointAddGridLineViewModel, cValueDouble)(Function(obj) obj.Angle)
                ' Hands over both the saved angle and the working _Angle so the base helper can
                ' bind the text box with the Angle property's unit type, converter and validation
                ' rules.
                SetTextBoxDouble(oneTextBox, propertyName, classType, fullPropertyName,
                                 SavedAngle, _Angle)
                Return True
            Case Else
                Return False
        End Select

    End Function

#End Region 'Methods

End Class 'EditPointAddGridLineViewModel
End Namespace 'SAP2000UI
