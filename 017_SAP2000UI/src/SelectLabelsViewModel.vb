' Backs a form that selects or deselects model objects by label: the user picks an object type,
' then one label, a start and end label range with an increment, or several labels from a list
' box. Choosing a type refills the name list through a callback that loads point, line, area,
' solid or link data into SAPData, keeps only alive objects, sorts them, and sets the chosen names
' to the first entry. Choices live in instance fields and are copied into Shared Saved fields on
' select, so the next instance of the form starts from them. The select and deselect commands are
' rebuilt on every read with their enabled state fixed, so SetSelectButtonsEnabled raises change
' notices to make the view fetch fresh ones.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Imports System.ComponentModel
Imports System.Windows.Controls

Namespace SAP2000UI
''' <summary>
''' Instances hold the current choices, the name lists and the list box reference; everything kept
''' between openings of the form is in the Shared Saved fields.
''' </summary>
Public Class SelectLabelsViewModel

    Inherits ViewModelBaseSelect

#Region " Enumerations "

    ''' <summary>
    ''' Its value is passed unchanged to the SelectByLabels callback in SelectNow, and
    ''' MultipleByList is the one mode that reads the list box selection.
    ''' </summary>
    Public Enum eSelectType
        SingleObject = 0
        MultipleByIncrement
        MultipleByList
    End Enum

    ''' <summary>
    ''' Attribute applied as cDescription to the eObjectType members; MyType reports
    ''' SelectLabelsViewModel to the base class.
    ''' </summary>
    Public Class cDescriptionAttribute

        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As System.Type
            Get
                Return GetType(SelectLabelsViewModel)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Each description is both the text the type list shows and the key that
    ''' GetEnumIntegerValueFromDescription turns back into this enum, so descriptions must stay
    ''' distinct and match the list entries; the integer value is what SelectNow sends to the
    ''' callback, e.g. choosing "Cable" sends 16.
    ''' </summary>
    Public Enum eObjectType
        <cDescription("Joint")> Joint = 1
        <cDescription("Frame")> Frame = 2
        <cDescription("Cable")> Cable = 16
        <cDescription("Tendon")> Tendon = 12
        <cDescription("Area")> Area = 3
        <cDescription("Solid")> Solid = 6
        <cDescription("Link")> Link = 7

    End Enum
#End Region

    ' we use class constructor vs constructor so class constructor is
    ' called only once NO MATTER HOW MANY TIMES the ViewModel is created
    Shared Sub New()
        SavedSelectType = eSelectType.SingleObject
        SavedSelectedObjectTypeName = cEnumTypeConverter.GetEnumDescription(eObjectType.Joint, False)
        SavedSelectedObjectName = ""
        SavedSelectedStartLabel = ""
        SavedSelectedEndLabel = ""
        ' The shared increment starts at 1; DoNewActions does not copy it, and it reaches the text
        ' box through SetTextBox instead.
        SavedIncrement = 1
    End Sub

    ''' <summary>
    ''' Uses eViewAction.None; both constructors end in DoNewActions, so setup runs only after the
    ''' base class has been built.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.None)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)

        ' Creates the view as well
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Restores saved choices, fills the type list, loads names, creates the view, then hooks the
    ''' list box; the list box lookup needs the view, so CreateView must come before it.
    ''' </summary>
    Private Sub DoNewActions()

        ' SECTION: SET VARIABLES FROM SAVED VALUES
        ' --------------------------------------------------------------------------------------
        _SelectType = SavedSelectType
        _SelectedObjectTypeName = SavedSelectedObjectTypeName
        ' The restored object name and labels are overwritten when UpdateObjectNameList runs
        ' below, which sets them to the first sorted name or empty; only the select type and
        ' object type carry over from the saved values.
        _SelectedObjectName = SavedSelectedObjectName
        _SelectedStartLabel = SavedSelectedStartLabel
        _SelectedEndLabel = SavedSelectedEndLabel

        ' SECTION: DEFINE LIST OF OBJECT TYPES
        ' --------------------------------------------------------------------------------------
        _ObjectTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eObjectType.Joint, False))
        _ObjectTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eObjectType.Frame, False))
        _ObjectTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eObjectType.Cable, False))
        _ObjectTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eObjectType.Tendon, False))
        _ObjectTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eObjectType.Area, False))
        _ObjectTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eObjectType.Solid, False))
        _ObjectTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eObjectType.Link, False))

        ' Loads the names for the restored object type before the view exists.
        UpdateObjectNameList()

        ' SECTION: CREATE THE VIEW
        ' --------------------------------------------------------------------------------------
        'CALL BASE CLASS TO CREATE THE VIEW
        CreateView(ViewEnum.SelectLabels, Nothing)

        ' Looks for the list box inside the created view; if none is found, _ObjectListBox stays
        ' Nothing and list mode can never enable the buttons, because OKToEnableSelect checks for
        ' Nothing.
        EnumVisualForListBox(Me.View, _ObjectListBox)
        If (_ObjectListBox IsNot Nothing) Then
            AddHandler _ObjectListBox.SelectionChanged, AddressOf ObjectListBox_SelectionChanged
        End If

        ' Sets the initial enabled state, which in list mode depends on the list box found just
        ' above.
        SetSelectButtonsEnabled()

    End Sub

#Region " Properties "

    'Shared means all instances of this class share these variables
    Shared SavedSelectType As eSelectType
    ''' <summary>
    ''' SaveSharedData writes these fields and SelectNow reads them rather than the instance fields,
    ''' so a select always acts on what was just saved.
    ''' </summary>
    Shared SavedSelectedObjectTypeName As String
    Shared SavedSelectedObjectName As String
    Shared SavedSelectedStartLabel As String
    Shared SavedSelectedEndLabel As String
    Shared SavedIncrement As Integer

    Private _SelectType As eSelectType

    Public Property SelectType() As eSelectType
        Get
            Return _SelectType
        End Get
        Set(ByVal value As eSelectType)
            _SelectType = value

            ' The three Boolean mode properties are derived from _SelectType, so they are notified
            ' here too, keeping controls bound to them in step.
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, eSelectType)(Function(obj) obj.SelectType))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, Boolean)(Function(obj) obj.SelectTypeSingleObjectSelected))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, Boolean)(Function(obj) obj.SelectTypeMultipleByIncrementSelected))
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, Boolean)(Function(obj) obj.SelectTypeMultipleByListSelected))

            ' A mode change can change whether select is allowed, e.g. switching to MultipleByList
            ' with nothing picked in the list box disables both buttons.
            SetSelectButtonsEnabled()

        End Set
    End Property

    'The _ObjectTypeNameList is an array of possible object names.
    Private _ObjectTypeNameList As New List(Of String)

    ''' <summary>
    ''' Returns a new copy on every read, so a binding cannot change the private list through it.
    ''' </summary>
    Public ReadOnly Property ObjectTypeNameList() As List(Of String)
        Get
            Dim i As Integer
            Dim objectTypeNames As New List(Of String)
            For i = 0 To _ObjectTypeNameList.Count - 1
                objectTypeNames.Add(_ObjectTypeNameList(i))
            Next
            Return objectTypeNames
        End Get
    End Property

    Private _SelectedObjectTypeName As String

    Public Property SelectedObjectTypeName() As String
        Get
            Return _SelectedObjectTypeName
        End Get
        Set(ByVal value As String)
            _SelectedObjectTypeName = value
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, String)(Function(obj) obj.SelectedObjectTypeName))
            ' Changing the type reloads names from the model and resets the selected object name
            ' and both labels to the first name of that type.
            UpdateObjectNameList()
        End Set
    End Property

    'The _ObjectNameList is an array of possible object names.
    Private _ObjectNameList As New List(Of String)

    ''' <summary>
    ''' Also a copy; each ObjectNameList notice from UpdateObjectNameList makes the view read a new
    ''' list.
    ''' </summary>
    Public ReadOnly Property ObjectNameList() As List(Of String)
        Get
            Dim i As Integer
            Dim objectNames As New List(Of String)
            For i = 0 To _ObjectNameList.Count - 1
                objectNames.Add(_ObjectNameList(i))
            Next
            Return objectNames
        End Get
    End Property

    Private _SelectedObjectName As String

    Public Property SelectedObjectName() As String
        Get
            Return _SelectedObjectName
        End Get
        Set(ByVal value As String)
            _SelectedObjectName = value
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, String)(Function(obj) obj.SelectedObjectName))
        End Set
    End Property

    Private _SelectedStartLabel As String
    Public Property SelectedStartLabel() As String
        Get
            Return _SelectedStartLabel
        End Get
        Set(ByVal value As String)
            _SelectedStartLabel = value
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, String)(Function(obj) obj.SelectedStartLabel))
        End Set
    End Property

    Private _SelectedEndLabel As String
    Public Property SelectedEndLabel() As String
        Get
            Return _SelectedEndLabel
        End Get
        Set(ByVal value As String)
            _SelectedEndLabel = value
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, String)(Function(obj) obj.SelectedEndLabel))
        End Set
    End Property

    ''' <summary>
    ''' Only the Increment setter assigns this field in this class, yet ResetFormToDefaultValues and
    ''' SaveSharedData read its Value, so it must hold an object before they run.
    ''' </summary>
    Private _Increment As cValueInteger

    ''' <summary>
    ''' The attributes give the property a count or increment unit, a text box converter, and
    ''' validation rules that require an input, a passing number check and a value other than zero.
    ''' </summary>
    <UnitTypeAttribute(cDisplayUnit.eType.CountOrIncrement)> _
    <MultiValueConverterAttribute(GetType(TextBoxUnitConverter))> _
    <ValidationAttribute(New System.Type() {GetType(ValueMustBeInput_ValidationRule), _
                                        GetType(ValueMustPassCheckNum_ValidationRule), _
                                        GetType(AnyValueExceptZero_ValidationRule)})> _
    Public Property Increment() As cValueInteger
        Get
            Return _Increment
        End Get
        Set(ByVal value As cValueInteger)
            _Increment = value
            Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, cValueInteger)(Function(obj) obj.Increment))
        End Set
    End Property

    ''' <summary>
    ''' Found in the view by DoNewActions; its SelectedItems are read directly in list mode because
    ''' they are not bound to any property here.
    ''' </summary>
    Private _ObjectListBox As ListBox

    ''' <summary>
    ''' These three Booleans let each mode option bind to a single Boolean; exactly one of them is
    ''' True at a time.
    ''' </summary>
    Public ReadOnly Property SelectTypeSingleObjectSelected() As Boolean
        Get
            Return (_SelectType = eSelectType.SingleObject)
        End Get
    End Property

    Public ReadOnly Property SelectTypeMultipleByIncrementSelected() As Boolean
        Get
            Return (_SelectType = eSelectType.MultipleByIncrement)
        End Get
    End Property

    Public ReadOnly Property SelectTypeMultipleByListSelected() As Boolean
        Get
            Return (_SelectType = eSelectType.MultipleByList)
        End Get
    End Property
#End Region

#Region " Commands "

    Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
        Get
            ' Each read creates a new command that wraps ResetFormToDefaultValues.
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

    ''' <summary>
    ''' Command whose enabled state is fixed when it is constructed, so reflecting a new state
    ''' requires a new instance.
    ''' </summary>
    Public Class SelectNowCommandDelegate

        Inherits DelegateCommand

        Dim _OKToEnable As Boolean

        ' must be public because of its base class
        Public Sub New(ByVal action As Action, ByVal okToEnable As Boolean)

            MyBase.New(action)
            _OKToEnable = okToEnable

        End Sub

        ''' <summary>
        ''' Ignores the parameter and returns the value captured in the constructor.
        ''' </summary>
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean

            CanExecute = _OKToEnable

        End Function

    End Class

    ''' <summary>
    ''' Allows select only when the current type has at least one name; SingleObject and
    ''' MultipleByIncrement need nothing more, while MultipleByList also needs the list box and at
    ''' least one selected item. E.g. five frame names with no list items picked in list mode gives
    ''' False.
    ''' </summary>
    Private Function OKToEnableSelect() As Boolean

        ' make sure a name is found
        OKToEnableSelect = False

        If (_ObjectNameList.Count > 0) Then

            ' must select something - if multiple by list, must select 1 or more
            Select Case _SelectType
                Case eSelectType.SingleObject, eSelectType.MultipleByIncrement
                    OKToEnableSelect = True
                Case eSelectType.MultipleByList
                    OKToEnableSelect = (_ObjectListBox IsNot Nothing) AndAlso _ObjectListBox.SelectedItems.Count > 0

            End Select

        End If

    End Function

    Public ReadOnly Property SelectNowCommand() As SelectNowCommandDelegate
        Get
            ' Built anew on every get, so OKToEnableSelect is evaluated at that moment;
            ' DeselectNowCommand below uses the same check.
            Return New SelectNowCommandDelegate(AddressOf DoSelect, OKToEnableSelect)
        End Get
    End Property

    Public ReadOnly Property DeselectNowCommand() As SelectNowCommandDelegate
        Get
            Return New SelectNowCommandDelegate(AddressOf DoDeselect, OKToEnableSelect)
        End Get
    End Property
#End Region

#Region " Translations "

    ''' <summary>
    ''' Key under which the form's translations are looked up; each txt property below passes its
    ''' English text to GetTranslation.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            ' Form title
            Return "SelectByLabels"
        End Get
    End Property

    Public ReadOnly Property txtSelectbyLabels() As String
        Get
            Return GetTranslation("Select by Labels")
        End Get
    End Property

    Public ReadOnly Property txtSelectThisTypeofObject() As String
        Get
            Return GetTranslation("Select This Type of Object")
        End Get
    End Property

    Public ReadOnly Property txtObjectType() As String
        Get
            Return GetTranslation("Object Type")
        End Get
    End Property

    Public ReadOnly Property txtSelectOptions() As String
        Get
            Return GetTranslation("Select Options")
        End Get
    End Property

    Public ReadOnly Property txtSelectaSingleObject() As String
        Get
            Return GetTranslation("Select a Single Object")
        End Get
    End Property

    Public ReadOnly Property txtSelectMultipleObjectsbySpecifyingIncrement() As String
        Get
            Return GetTranslation("Select Multiple Objects by Specifying Increment")
        End Get
    End Property

    Public ReadOnly Property txtSelectMultipleObjectsfromList() As String
        Get
            Return GetTranslation("Select Multiple Objects from List")
        End Get
    End Property

    Public ReadOnly Property txtSelectThisObject() As String
        Get
            Return GetTranslation("Select This Object")
        End Get
    End Property

    Public ReadOnly Property txtObjectLabel() As String
        Get
            Return GetTranslation("Object Label")
        End Get
    End Property

    Public ReadOnly Property txtStartLabel() As String
        Get
            Return GetTranslation("Start Label")
        End Get
    End Property

    Public ReadOnly Property txtEndLabel() As String
        Get
            Return GetTranslation("End Label")
        End Get
    End Property

    Public ReadOnly Property txtIncrement() As String
        Get
            Return GetTranslation("Increment")
        End Get
    End Property

#End Region

    ' help topic for the form
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            ' Both help properties return the Selectbylabels topic for their product.
            Return eSAP2000HelpTopic.Selectbylabels
        End Get
    End Property

    ' help topic for the form
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.Selectbylabels
        End Get
    End Property

    ''' <summary>
    ''' SaveSharedData must run first, because every value passed to the callback is read from the
    ''' Saved fields; the same step keeps these choices for the next opening of the form.
    ''' </summary>
    Protected Overrides Sub SelectNow(ByVal selectOption As eSelectOption)

        ' Save the changes so it's what is selected
        ' --------------------------------------------------------------------------------------
        SaveSharedData()

        ' SECTION: IF REQUESTED, INVERT THE SHAPES SELECTION
        ' --------------------------------------------------------------------------------------
        Dim selectBool = (selectOption = eSelectOption.IsDeselect)

        ' SAP2000 actually uses eSelectObjType for this, but eItemType is OK too
        Dim eItemType As Integer = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eObjectType), _
                                                                     SavedSelectedObjectTypeName, False)
        ' Filled only in list mode, so other modes pass an empty list; items go through CStr, so
        ' the list box items must be the name strings.
        Dim objectLabelList As New List(Of String)
        If (SavedSelectType = eSelectType.MultipleByList) Then
            For i = 0 To _ObjectListBox.SelectedItems.Count - 1
                objectLabelList.Add(CStr(_ObjectListBox.SelectedItems(i)))
            Next
        End If

        ' selectBool is True for a deselect, e.g. a deselect in MultipleByIncrement mode sends the
        ' saved start label, end label and increment, an empty list and True.
        CallBackDefinitions.SelectByLabels.Invoke( _
            SavedSelectType, _
            eItemType, _
            SavedSelectedObjectName, _
            SavedSelectedStartLabel, _
            SavedSelectedEndLabel, _
            SavedIncrement, _
            objectLabelList, _
            selectBool)

    End Sub

    ''' <summary>
    ''' Fields are written directly, so no setter side effects run during the reset; the notices are
    ''' raised afterwards, and UpdateObjectNameList reloads the Joint names and sets the name and
    ''' labels again, so the empty strings here last only briefly.
    ''' </summary>
    Protected Overrides Sub ResetFormToDefaultValues()

        ' Reset public variables to their default values and 
        ' update the display.
        ' --------------------------------------------------------------------------------------
        ' Reset all of the itemized properties
        _SelectType = eSelectType.SingleObject
        _SelectedObjectTypeName = cEnumTypeConverter.GetEnumDescription(eObjectType.Joint, False)
        _SelectedObjectName = ""
        _SelectedStartLabel = ""
        _SelectedEndLabel = ""
        ' Changes Value on the existing cValueInteger rather than replacing it; SavedIncrement
        ' keeps its old value until the next SaveSharedData.
        _Increment.Value = 1

        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, eSelectType)(Function(obj) obj.SelectType))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, Boolean)(Function(obj) obj.SelectTypeSingleObjectSelected))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, Boolean)(Function(obj) obj.SelectTypeMultipleByIncrementSelected))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, Boolean)(Function(obj) obj.SelectTypeMultipleByListSelected))

        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, String)(Function(obj) obj.SelectedObjectTypeName))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, cValueInteger)(Function(obj) obj.Increment))

        ' Update select lists
        UpdateObjectNameList()

        SetSelectButtonsEnabled()

    End Sub

    ''' <summary>
    ''' Copies the instance choices to the Shared fields; SavedIncrement takes the integer Value,
    ''' not the cValueInteger object.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()

        ' SECTION: SAVE THE SELECTIONS SO THEY ARE IN MEMORY
        ' --------------------------------------------------------------------------------------
        SavedSelectType = _SelectType
        SavedSelectedObjectTypeName = _SelectedObjectTypeName
        SavedSelectedObjectName = _SelectedObjectName
        SavedSelectedStartLabel = _SelectedStartLabel
        SavedSelectedEndLabel = _SelectedEndLabel
        SavedIncrement = _Increment.Value

    End Sub

    ''' <summary>
    ''' The list box selection is not bound to any property, so this handler is the only route that
    ''' re-evaluates the buttons when items are picked in list mode.
    ''' </summary>
    Private Sub ObjectListBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        SetSelectButtonsEnabled()
    End Sub

    ''' <summary>
    ''' Rebuilds the names for the chosen type from fresh model data, sorts them, sets the selected
    ''' name and labels to the first one, and raises the notices the view needs.
    ''' </summary>
    Private Sub UpdateObjectNameList()

        ' SECTION: FILL THE OBJECT NAME LISTS
        ' --------------------------------------------------------------------------------------
        ' Object comboboxes
        ' --------------------------------------------------------------------------------------
        Dim i As Integer
        ' Cleared first, so a type that matches no case below leaves the list empty and select
        ' disabled.
        _ObjectNameList.Clear()

        Dim eObjectTypeSelected As eObjectType = CType(cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eObjectType), _SelectedObjectTypeName, False), eObjectType)

        Select Case eObjectTypeSelected

            Case eObjectType.Joint
                ' Joint Objects
                ' -------------------------------------------------------------------------------
                CallBackDefinitions.GetPointObjects.Invoke(SAPData.NumberPointObjects, SAPData.PointObjects)

                For i = 1 To SAPData.NumberPointObjects
                    If (SAPData.PointObjects(i).alive) Then
                        _ObjectNameList.Add(SAPData.PointObjects(i).Name)
                    End If
                Next

            ' Frame, Tendon and Cable share the line object data and are told apart by LineType;
            ' e.g. a line with LineType 2 is listed only when Cable is the chosen type.
            Case eObjectType.Frame, eObjectType.Tendon, eObjectType.Cable
                ' Line Objects
                ' -------------------------------------------------------------------------------
                CallBackDefinitions.GetLineObjects.Invoke(SAPData.NumberLineObjects, SAPData.LineObjects)

                For i = 1 To SAPData.NumberLineObjects
                    If (SAPData.LineObjects(i).alive) Then
                        ' Check if it meets criteria, add to list if it does.
                        Dim bAddToList As Boolean = False
                        Select Case eObjectTypeSelected

                            ' As coded, Frame takes LineType 0, Cable takes 2 and Tendon
                            ' takes 1.
                            Case eObjectType.Frame
                                ' LineType 0 =  LINELINE
                                ' LineType 1 =  LINETENDON
                                ' LineType 2 =  LINECABLE
                                ' LineType 3 =  LINECONNECTTOR
                                If SAPData.LineObjects(i).LineType = 0 Then bAddToList = True

                            Case eObjectType.Cable
                                If SAPData.LineObjects(i).LineType = 2 Then bAddToList = True

                            Case eObjectType.Tendon
                                If SAPData.LineObjects(i).LineType = 1 Then bAddToList = True

                        End Select

                        If bAddToList Then
                            _ObjectNameList.Add(SAPData.LineObjects(i).Name)
                        End If

                    End If
                Next

            Case eObjectType.Area
                ' Area Objects
                ' -------------------------------------------------------------------------------
                CallBackDefinitions.GetAreaObjects.Invoke(SAPData.NumberAreaObjects, SAPData.AreaObjects)

                For i = 1 To SAPData.NumberAreaObjects
                    If (SAPData.AreaObjects(i).alive) Then
                        _ObjectNameList.Add(SAPData.AreaObjects(i).name)
                    End If
                Next

            Case eObjectType.Solid
                ' Solid Objects
                ' -------------------------------------------------------------------------------
                CallBackDefinitions.GetSolidObjects.Invoke(SAPData.NumberSolidObjects, SAPData.SolidObjects)

                For i = 1 To SAPData.NumberSolidObjects
                    If (SAPData.SolidObjects(i).alive) Then
                        _ObjectNameList.Add(SAPData.SolidObjects(i).name)
                    End If
                Next

            Case eObjectType.Link
                ' Link Objects
                ' -------------------------------------------------------------------------------
                CallBackDefinitions.GetNLLinkObjects.Invoke(SAPData.NumberNLLinkObjects, SAPData.NLLinkObjects)

                For i = 1 To SAPData.NumberNLLinkObjects
                    If (SAPData.NLLinkObjects(i).alive) Then
                        _ObjectNameList.Add(SAPData.NLLinkObjects(i).name)
                    End If
                Next

        End Select

        ' Sorting comes before the names are set, so the defaults below use the first label in
        ' sorted order.
        fFormBaseZero.SortListBoxLabels(_ObjectNameList)

        ' In select by label, unlike other selects, we need to insert a selected item into the star and start list boxes
        If _ObjectNameList.Count > 0 Then
            ' Name, start and end all begin at the same label, so increment mode starts as a
            ' one-label range until the user changes the end.
            _SelectedObjectName = _ObjectNameList(0)
            _SelectedStartLabel = _ObjectNameList(0)
            _SelectedEndLabel = _ObjectNameList(0)
        Else
            _SelectedObjectName = ""
            _SelectedStartLabel = ""
            _SelectedEndLabel = ""
        End If
        ' The fields were written directly, so notices for the three names and the list are raised
        ' here.
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, String)(Function(obj) obj.SelectedObjectName))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, String)(Function(obj) obj.SelectedStartLabel))
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, String)(Function(obj) obj.SelectedEndLabel))

        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, List(Of String))(Function(obj) obj.ObjectNameList))
        SetSelectButtonsEnabled()

    End Sub

    ''' <summary>
    ''' The commands are rebuilt on every read, so RaiseCanExecuteChanged on a new instance is
    ''' followed by a property notice that makes the view read the property again and get a command
    ''' carrying the current OKToEnableSelect result.
    ''' </summary>
    Private Sub SetSelectButtonsEnabled()

        ' SET ENABLED/DISABLED FOR SELECT BUTTONS
        ' --------------------------------------------------------------------------------------
        SelectNowCommand.RaiseCanExecuteChanged()
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, SelectLinesParallelToViewModel.SelectNowCommandDelegate)(Function(obj) obj.SelectNowCommand))

        DeselectNowCommand.RaiseCanExecuteChanged()
        Me.OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SelectLinesParallelToViewModel, SelectLinesParallelToViewModel.SelectNowCommandDelegate)(Function(obj) obj.DeselectNowCommand))

    End Sub

    ''' <summary>
    ''' Sets up the Increment text box through SetTextBoxInteger with the shared SavedIncrement and
    ''' _Increment; returns False for a Nothing box or any other property name, and True once
    ''' Increment is handled.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean

        ' dimension as the base class property type
        If oneTextBox Is Nothing Then Return False

        Select Case (propertyName)

            Case "Increment" : SetTextBoxInteger(oneTextBox, propertyName, GetType(SelectLabelsViewModel), _
                cReflectionHelper.GetPropertyName(Of SelectLabelsViewModel, cValueInteger)(Function(obj) obj.Increment), _
                SavedIncrement, _Increment)
                Return True

            Case Else
                Return False

        End Select

    End Function

End Class
End Namespace
