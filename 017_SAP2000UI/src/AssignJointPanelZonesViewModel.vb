' Backs a dialog that assigns panel zones to the selected point objects. It holds the panel zone
' type, connectivity, local axes choice, apply option, four unit-typed numbers and a chosen link
' property name. It also keeps those choices consistent with each other. The link property list is
' read from SAPData through the GetNLLinkProps callback, and it is rebuilt whenever
' Events.LinkPropertiesChanged fires. On Apply the view is validated and the current state is
' copied into shared Saved fields. Those shared values are then packed into a TYPanelZone record
' and handed to the AssignJointPanelZones callback. Because the Saved fields are Shared, the last
' applied choices carry over to the next instance of the dialog.
Option Explicit On
Option Strict On
Imports System.Linq.Expressions
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Namespace SAP2000UI
''' <summary>
''' Fills in the ViewModelBaseAssign hooks for this dialog: SaveSharedData, UpdateApply, Apply,
''' NumberSelectedObjects, UnitsWereChanged and SetTextBox.
''' </summary>
Public Class AssignJointPanelZonesViewModel
    Inherits ViewModelBaseAssign

#Region "Constructor"
    ''' <summary>
    ''' The Shared Saved fields outlive any one dialog instance. SaveSharedData is their only
    ''' writer, so they hold the values from the last Apply, or these initializers if Apply has not
    ''' run yet.
    ''' </summary>
    Private Shared SavedPanelZoneType As ePanelZoneType = ePanelZoneType.ElasticPropertiesFromColumn
    Private Shared SavedConnectType As eConnectType = eConnectType.BeamsToOtherObjects
    Private Shared SavedLocalAxesType As eLocalAxesType = eLocalAxesType.FromColumn
    Private Shared SavedApplyOption As eApplyOption = eApplyOption.Replace
    ''' <summary>
    ''' DoNewActions does not copy these four numbers back. They reach the view only through
    ''' SetTextBox, which hands each one to SetTextBoxDouble along with its backing field.
    ''' </summary>
    Private Shared SavedDoublerPlateThickness As Double = 0
    Private Shared SavedMajorSpringStiffness As Double = 0
    Private Shared SavedMinorSpringStiffness As Double = 0
    Private Shared SavedLocalAxesAngle As Double = 0
    ''' <summary>
    ''' Used as the fallback pre-selection when a dialog instance builds its link list. It is taken
    ''' only if the saved name still appears among the alive link properties.
    ''' </summary>
    Private Shared SavedSelectedLinkPropertyName As String = ""

    Private _PanelZoneType As ePanelZoneType
    Private _ConnectType As eConnectType
    Private _LocalAxesType As eLocalAxesType
    Private _ApplyOption As eApplyOption
    ''' <summary>
    ''' These four values are cValueDouble objects, not plain Doubles. ResetFormToDefaultValues and
    ''' SaveSharedData read and write their Value in place.
    ''' </summary>
    Private _DoublerPlateThickness As cValueDouble
    Private _MajorSpringStiffness As cValueDouble
    Private _MinorSpringStiffness As cValueDouble
    Private _LocalAxesAngle As cValueDouble
    ''' <summary>
    ''' Holds only the names of link properties whose alive flag is True, sorted. The public
    ''' LinkPropertyNameList hands out copies of this list.
    ''' </summary>
    Private _LinkPropertyNameList As New List(Of String)
    ''' <summary>
    ''' Parallel to _LinkPropertyNameList: each entry is the 1-based position in SAPData.NLLinkProp
    ''' of the name at the same index. When there are no names it is a one-element array holding 0.
    ''' </summary>
    Private _LinkPropertyIndexList() As Integer
    Private _SelectedLinkPropertyName As String

    ''' <summary>
    ''' Both constructors pass the view action to the base class and then run the same setup in
    ''' DoNewActions.
    ''' </summary>
    Public Sub New()
        MyBase.New(ZENLELIX.Core.UI.eViewAction.Undefined)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As ZENLELIX.Core.UI.eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Order matters here. The enum choices are restored and the link list is built before
    ''' CreateView, so the new view binds to settled state. The handler is attached last, so later
    ''' link property edits refresh the list.
    ''' </summary>
    Private Sub DoNewActions()
        _PanelZoneType = SavedPanelZoneType
        _ConnectType = SavedConnectType
        _LocalAxesType = SavedLocalAxesType
        _ApplyOption = SavedApplyOption
        'fill the linkcontroller list
        CallBackDefinitions.GetNLLinkProps.Invoke(SAPData.NumberNLLinkProps, SAPData.NLLinkProp)
        ' Called with no desired name, so the pre-selection falls back to
        ' SavedSelectedLinkPropertyName and then to the first sorted name. If no link properties
        ' exist, a restored SpecifiedLinkProperty type is also dropped back to
        ' ElasticPropertiesFromColumn here.
        UpdateLinkPropertyNameList()
        CreateView(ViewEnum.AssignJointPanelZones, Nothing)
        AddHandler Events.LinkPropertiesChanged, AddressOf LinkPropertiesChanged
    End Sub
#End Region '"Constructor"

#Region "Property Wrappers"
    ''' <summary>
    ''' Besides the type itself, the setter raises change for every Boolean derived from it. Radio
    ''' buttons and enabled states therefore refresh together.
    ''' </summary>
    Public Property PanelZoneType As ePanelZoneType
        Get
            Return _PanelZoneType
        End Get
        Set(value As ePanelZoneType)
            _PanelZoneType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, ePanelZoneType)(Function(obj) obj.PanelZoneType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.PanelZoneTypeFromColumnSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.PanelZoneTypeFromColumnWithDoublerSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.PanelZoneTypeFromColumnWithDoublerNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.PanelZoneTypeSpecifiedSpringsSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.PanelZoneTypeSpecifiedSpringsNotSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.PanelZoneTypeSpecifiedLinkPropertySelected))
            ' Leaving SpecifiedLinkProperty forces the dependent choices back through their own
            ' property setters, so their notifications fire too. For example, switching from link
            ' property to specified springs while Braces and Specified Angle are chosen yields
            ' Beams and From Column.
            If _PanelZoneType <> ePanelZoneType.SpecifiedLinkProperty Then
                'braces to other objects is not allowed unless specified link property is selected
                If _ConnectType = eConnectType.BracesToOtherObjects Then
                    ConnectType = eConnectType.BeamsToOtherObjects
                End If
                'specified angle is not allowed unless specified link property is selected
                If _LocalAxesType = eLocalAxesType.SpecifiedAngle Then
                    LocalAxesType = eLocalAxesType.FromColumn
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Raises change for the two derived connect-type Booleans. It does not itself enforce the
    ''' link-property rule; the PanelZoneType setter does that.
    ''' </summary>
    Public Property ConnectType As eConnectType
        Get
            Return _ConnectType
        End Get
        Set(value As eConnectType)
            _ConnectType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, eConnectType)(Function(obj) obj.ConnectType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.ConnectTypeBeamToOtherSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.ConnectTypeBracesToOtherSelected))
        End Set
    End Property
    Public Property LocalAxesType As eLocalAxesType
        Get
            Return _LocalAxesType
        End Get
        Set(value As eLocalAxesType)
            _LocalAxesType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, eLocalAxesType)(Function(obj) obj.LocalAxesType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeFromColumnSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeSpecifiedAngleSelected))
        End Set
    End Property
    Public Property ApplyOption As eApplyOption
        Get
            Return _ApplyOption
        End Get
        Set(value As eApplyOption)
            _ApplyOption = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, eApplyOption)(Function(obj) obj.ApplyOption))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.DeleteOptionNotSelected))
        End Set
    End Property
    ''' <summary>
    ''' The thickness alone carries the GreaterThanOrEqualToZero rule. The stiffness and angle
    ''' values below pass validation with negative numbers as long as they are input and numeric.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Length),
    MultiValueConverter(GetType(TextBoxUnitConverter)),
    Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
    Public Property DoublerPlateThickness As cValueDouble
        Get
            Return _DoublerPlateThickness
        End Get
        Set(value As cValueDouble)
            _DoublerPlateThickness = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, cValueDouble)(Function(obj) obj.DoublerPlateThickness))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.Stiffness),
    MultiValueConverter(GetType(TextBoxUnitConverter)),
    Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property MajorSpringStiffness As cValueDouble
        Get
            Return _MajorSpringStiffness
        End Get
        Set(value As cValueDouble)
            _MajorSpringStiffness = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, cValueDouble)(Function(obj) obj.MajorSpringStiffness))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.Stiffness),
    MultiValueConverter(GetType(TextBoxUnitConverter)),
    Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property MinorSpringStiffness As cValueDouble
        Get
            Return _MinorSpringStiffness
        End Get
        Set(value As cValueDouble)
            _MinorSpringStiffness = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, cValueDouble)(Function(obj) obj.MinorSpringStiffness))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.Angle),
    MultiValueConverter(GetType(TextBoxUnitConverter)),
    Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule))>
    Public Property LocalAxesAngle As cValueDouble
        Get
            Return _LocalAxesAngle
        End Get
        Set(value As cValueDouble)
            _LocalAxesAngle = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, cValueDouble)(Function(obj) obj.LocalAxesAngle))
        End Set
    End Property
    ''' <summary>
    ''' Returns a fresh copy each call, so a bound control cannot alter the internal list. After a
    ''' rebuild, the change notification also hands the binding a new reference.
    ''' </summary>
    Public ReadOnly Property LinkPropertyNameList As List(Of String)
        Get
            Dim NameList As New List(Of String)
            For i = 0 To _LinkPropertyNameList.Count - 1
                NameList.Add(_LinkPropertyNameList(i))
            Next
            Return (NameList)
        End Get
    End Property
    ''' <summary>
    ''' The setter stores the name without raising change. UpdateLinkPropertyNameList raises the
    ''' notification itself after it picks a name.
    ''' </summary>
    Public Property SelectedLinkPropertyName As String
        Get
            Return _SelectedLinkPropertyName
        End Get
        Set(value As String)
            _SelectedLinkPropertyName = value
        End Set
    End Property
    ''' <summary>
    ''' A new delegate is built on every read. UpdateApply therefore re-announces the property so
    ''' the binding fetches a command whose CanExecute is evaluated again.
    ''' </summary>
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            Return (New AssignCommandDelegate(AddressOf Apply))
        End Get
    End Property
    Public Class AssignCommandDelegate
        Inherits DelegateCommand
        Public Sub New(ByVal action As System.Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            ' Apply is enabled only while the model is unlocked and at least one point object is
            ' selected. With zero selected points the button stays disabled.
            Return (ModelIsUnlockedShared AndAlso SAPData.NumberSelectedPointObjects > 0)
        End Function
    End Class
    Public ReadOnly Property DefineLinkPropertiesCommand As DefineLinkPropertiesCommandDelegate
        Get
            Return (New DefineLinkPropertiesCommandDelegate(AddressOf DefineLinkProperties))
        End Get
    End Property
    Public Class DefineLinkPropertiesCommandDelegate
        Inherits DelegateCommand
        Public Sub New(ByVal action As System.Action)
            MyBase.New(action)
        End Sub
        ''' <summary>
        ''' Opening the link property definitions requires only an unlocked model; no selection is
        ''' needed.
        ''' </summary>
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return (ModelIsUnlockedShared)
        End Function
    End Class
    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            Return (New DelegateCommand(AddressOf ResetFormToDefaultValues))
        End Get
    End Property
    ''' <summary>
    ''' These Booleans are pure projections of the enum fields and keep no state. Each setter and
    ''' ResetFormToDefaultValues must raise change for every one that depends on a field it alters.
    ''' </summary>
    Public ReadOnly Property PanelZoneTypeFromColumnSelected() As Boolean
        Get
            Return (_PanelZoneType = ePanelZoneType.ElasticPropertiesFromColumn)
        End Get
    End Property
    Public ReadOnly Property PanelZoneTypeFromColumnWithDoublerSelected() As Boolean
        Get
            Return (_PanelZoneType = ePanelZoneType.ElasticPropertiesFromColumnWithDoubler)
        End Get
    End Property
    ''' <summary>
    ''' The NotSelected properties are plain negations of their Selected partners, and they are
    ''' always raised alongside them.
    ''' </summary>
    Public ReadOnly Property PanelZoneTypeFromColumnWithDoublerNotSelected() As Boolean
        Get
            Return (_PanelZoneType <> ePanelZoneType.ElasticPropertiesFromColumnWithDoubler)
        End Get
    End Property
    Public ReadOnly Property PanelZoneTypeSpecifiedSpringsSelected() As Boolean
        Get
            Return (_PanelZoneType = ePanelZoneType.SpecifiedSpringProperties)
        End Get
    End Property
    Public ReadOnly Property PanelZoneTypeSpecifiedSpringsNotSelected() As Boolean
        Get
            Return (_PanelZoneType <> ePanelZoneType.SpecifiedSpringProperties)
        End Get
    End Property
    Public ReadOnly Property PanelZoneTypeSpecifiedLinkPropertySelected() As Boolean
        Get
            Return (_PanelZoneType = ePanelZoneType.SpecifiedLinkProperty)
        End Get
    End Property
    Public ReadOnly Property ConnectTypeBeamToOtherSelected() As Boolean
        Get
            Return (_ConnectType = eConnectType.BeamsToOtherObjects)
        End Get
    End Property
    Public ReadOnly Property ConnectTypeBracesToOtherSelected() As Boolean
        Get
            Return (_ConnectType = eConnectType.BracesToOtherObjects)
        End Get
    End Property
    Public ReadOnly Property LocalAxesTypeFromColumnSelected() As Boolean
        Get
            Return (_LocalAxesType = eLocalAxesType.FromColumn)
        End Get
    End Property
    Public ReadOnly Property LocalAxesTypeSpecifiedAngleSelected() As Boolean
        Get
            Return (_LocalAxesType = eLocalAxesType.SpecifiedAngle)
        End Get
    End Property
    ''' <summary>
    ''' True once at least one alive link property was found by the last list rebuild.
    ''' </summary>
    Public ReadOnly Property LinkPropertiesExist() As Boolean
        Get
            Return (_LinkPropertyNameList.Count > 0)
        End Get
    End Property
    ''' <summary>
    ''' Reads through the ApplyOption property, so it follows the same field that the ApplyOption
    ''' setter notifies about.
    ''' </summary>
    Public ReadOnly Property DeleteOptionNotSelected() As Boolean
        Get
            Return (ApplyOption <> eApplyOption.Delete)
        End Get
    End Property
#End Region '"Property Wrappers"

#Region "Translation"
    ''' <summary>
    ''' Key under which GetTranslation looks up the English strings below; each txt property returns
    ''' the translated text for its label.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignJointPanelZones"
        End Get
    End Property
    Public ReadOnly Property txtAssignJointPanelZones() As String
        Get
            Return GetTranslation("Assign Joint Panel Zones")
        End Get
    End Property
    Public ReadOnly Property txtProperties() As String
        Get
            Return GetTranslation("Properties")
        End Get
    End Property
    Public ReadOnly Property txtElasticPropertiesfromColumn() As String
        Get
            Return GetTranslation("Elastic Properties from Column")
        End Get
    End Property
    Public ReadOnly Property txtElasticPropertiesfromColumnandDoublerPlate() As String
        Get
            Return GetTranslation("Elastic Properties from Column and Doubler Plate")
        End Get
    End Property
    Public ReadOnly Property txtSpecifiedSpringStiffnesses() As String
        Get
            Return GetTranslation("Specified Spring Stiffnesses")
        End Get
    End Property
    Public ReadOnly Property txtSpecifiedLinkProperty() As String
        Get
            Return GetTranslation("Specified Link Property")
        End Get
    End Property
    Public ReadOnly Property txtDoublerPlateThickness() As String
        Get
            Return GetTranslation("Doubler Plate Thickness")
        End Get
    End Property
    Public ReadOnly Property txtMajorStiffness() As String
        Get
            Return GetTranslation("Major Stiffness")
        End Get
    End Property
    Public ReadOnly Property txtMinorStiffness() As String
        Get
            Return GetTranslation("Minor Stiffness")
        End Get
    End Property
    Public ReadOnly Property txtLinkProperty() As String
        Get
            Return GetTranslation("Link Property")
        End Get
    End Property
    Public ReadOnly Property txtPanelZoneConnects() As String
        Get
            Return GetTranslation("Panel Zone Connects")
        End Get
    End Property
    Public ReadOnly Property txtBeamstoOtherObjects() As String
        Get
            Return GetTranslation("Beams to Other Objects")
        End Get
    End Property
    Public ReadOnly Property txtBracestoOtherObjects() As String
        Get
            Return GetTranslation("Braces to Other Objects")
        End Get
    End Property
    Public ReadOnly Property txtLocalAxes() As String
        Get
            Return GetTranslation("Local Axes")
        End Get
    End Property
    Public ReadOnly Property txtFromColumn() As String
        Get
            Return GetTranslation("From Column")
        End Get
    End Property
    Public ReadOnly Property txtSpecifiedAngle() As String
        Get
            Return GetTranslation("Specified Angle")
        End Get
    End Property
    Public ReadOnly Property txtReplaceExistingPanelZones() As String
        Get
            Return GetTranslation("Replace Existing Panel Zones")
        End Get
    End Property
    Public ReadOnly Property txtDeleteExistingPanelZones() As String
        Get
            Return GetTranslation("Delete Existing Panel Zones")
        End Get
    End Property
    ''' <summary>
    ''' Both help properties point at the same topic identifier, each in its own enum.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic As ZENLELIX.Core.UI.eSAP2000HelpTopic
        Get
            Return (eSAP2000HelpTopic.HID_spa_set_jointeditpa)
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
        Get
            Return (eZENLELIXBridgeHelpTopic.HID_spa_set_jointeditpa)
        End Get
    End Property
#End Region '"Translation"

#Region "Overrides"
    ''' <summary>
    ''' Re-raises change for the four unit-typed values after a unit switch, so their displayed text
    ''' is converted again under the new units.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        OnPropertyChanged(DoublerPlateThickness)
        OnPropertyChanged(MajorSpringStiffness)
        OnPropertyChanged(MinorSpringStiffness)
        OnPropertyChanged(LocalAxesAngle)
    End Sub
#End Region '"Overrides"

#Region "Commands"
    ''' <summary>
    ''' Only opens the link property definition form. Any resulting list update arrives later
    ''' through the LinkPropertiesChanged handler.
    ''' </summary>
    Private Sub DefineLinkProperties()
        CallBackDefinitions.ShowDefineNLLinkPropsForm.Invoke()
    End Sub
#End Region '"Commands"

#Region "Form Routines"
    ''' <summary>
    ''' Passes the current selection as the desired name, so a choice that survives the rebuild
    ''' stays selected. If the name was removed, selection falls back to the saved name or the first
    ''' entry.
    ''' </summary>
    Private Sub LinkPropertiesChanged()
        UpdateLinkPropertyNameList(_SelectedLinkPropertyName)
    End Sub
    ''' <summary>
    ''' Rebuilds the alive-name list, its index map and the selection from SAPData, then notifies
    ''' the list, the selection and LinkPropertiesExist. The desired name wins over
    ''' SavedSelectedLinkPropertyName, which wins over the first sorted name.
    ''' </summary>
    Private Sub UpdateLinkPropertyNameList(Optional ByVal desiredSelectedName As String = "")
        'call back has filled lists
        Dim LocalLabelList As New List(Of String)
        'clear the list controller list
        _LinkPropertyNameList.Clear()
        'fill the linkcontroller list (should already have been filled since we had to get it
        'already fill the list of names as an array
        CallBackDefinitions.GetNLLinkProps.Invoke(SAPData.NumberNLLinkProps, SAPData.NLLinkProp)
        'fill the linkcontroller list
        For i = 1 To SAPData.NumberNLLinkProps
            ' SAPData.NLLinkProp is read 1-based. Every name goes into LocalLabelList, alive or
            ' not, so its positions match the full array for the index lookup below.
            LocalLabelList.Add(SAPData.NLLinkProp(i).name)
            ' Entries whose alive flag is False stay out of the list the user can pick from.
            If SAPData.NLLinkProp(i).alive = True Then
                _LinkPropertyNameList.Add(SAPData.NLLinkProp(i).name)
            End If
        Next i
        'sort the list
        fFormBaseZero.SortListBoxLabels(_LinkPropertyNameList)
        'now sort the index list to match
        If _LinkPropertyNameList.Count > 0 Then
            ' Example: NLLinkProp holds B (alive), X (not alive), A (alive). LocalLabelList is [B,
            ' X, A] and the sorted alive list is [A, B]. The index list becomes [3, 1].
            ReDim _LinkPropertyIndexList(_LinkPropertyNameList.Count - 1)
            For i = 0 To _LinkPropertyNameList.Count - 1
                ' IndexOf returns the first match, so if two entries share a name, both map to the
                ' earlier position; the +1 converts it back to 1-based.
                _LinkPropertyIndexList(i) = 1 + LocalLabelList.IndexOf(_LinkPropertyNameList(i))
            Next
        Else
            ' With no names, the array still gets one element holding 0, so it is never left
            ' Nothing after a rebuild.
            ReDim _LinkPropertyIndexList(0)
        End If
        'set the selected string
        If _LinkPropertyNameList.Count > 0 Then
            ' An empty string means no match was found. The checks below never accept an empty
            ' name as a real selection.
            Dim selectedName As String = ""
            'this is for when we select an item in the define link property dialog to pre-select it in this dialog
            If desiredSelectedName <> "" AndAlso _LinkPropertyNameList.Contains(desiredSelectedName) Then
                selectedName = desiredSelectedName
            ElseIf SavedSelectedLinkPropertyName <> "" AndAlso _LinkPropertyNameList.Contains(SavedSelectedLinkPropertyName) Then
                selectedName = SavedSelectedLinkPropertyName
            End If
            If selectedName <> "" Then
                _SelectedLinkPropertyName = selectedName
            Else
                _SelectedLinkPropertyName = _LinkPropertyNameList(0)
            End If
        Else
            ' No link properties are left to point at, so the selection is cleared. A
            ' SpecifiedLinkProperty type is also moved off through the PanelZoneType setter, which
            ' runs its notifications and its connect and axes rules.
            _SelectedLinkPropertyName = Nothing
            'since there are no link properties we have to reset the panel zone type from speficied link property
            'to a different assignment type
            If _PanelZoneType = ePanelZoneType.SpecifiedLinkProperty Then
                PanelZoneType = ePanelZoneType.ElasticPropertiesFromColumn
            End If
        End If
        ' Raised last, after the list, selection and panel zone type have all settled, so bindings
        ' read a consistent state.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, List(Of String))(Function(obj) obj.LinkPropertyNameList))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, String)(Function(obj) obj.SelectedLinkPropertyName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.LinkPropertiesExist))
    End Sub
    ''' <summary>
    ''' Supplies the base class's selection count from selected point objects, the same count the
    ''' Apply command checks.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return (SAPData.NumberSelectedPointObjects)
    End Function
    ''' <summary>
    ''' Writes the fields directly and skips the setters, so the link-property rules do not run.
    ''' Every dependent notification must therefore be raised explicitly below. The Saved fields and
    ''' the link selection are left as they are until the next Apply.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        _PanelZoneType = ePanelZoneType.ElasticPropertiesFromColumn
        _ConnectType = eConnectType.BeamsToOtherObjects
        _LocalAxesType = eLocalAxesType.FromColumn
        _ApplyOption = eApplyOption.Replace
        ' Sets Value in place on the existing cValueDouble objects, so these four fields must
        ' already hold objects when a reset runs.
        _DoublerPlateThickness.Value = 0
        _MajorSpringStiffness.Value = 0
        _MinorSpringStiffness.Value = 0
        _LocalAxesAngle.Value = 0
        ' Adding a new derived property means adding its notification here as well as in the
        ' matching setter.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, ePanelZoneType)(Function(obj) obj.PanelZoneType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, eConnectType)(Function(obj) obj.ConnectType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, eLocalAxesType)(Function(obj) obj.LocalAxesType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, eApplyOption)(Function(obj) obj.ApplyOption))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, cValueDouble)(Function(obj) obj.DoublerPlateThickness))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, cValueDouble)(Function(obj) obj.MajorSpringStiffness))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, cValueDouble)(Function(obj) obj.MinorSpringStiffness))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, cValueDouble)(Function(obj) obj.LocalAxesAngle))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.PanelZoneTypeFromColumnSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.PanelZoneTypeFromColumnWithDoublerSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.PanelZoneTypeFromColumnWithDoublerNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.PanelZoneTypeSpecifiedSpringsSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.PanelZoneTypeSpecifiedSpringsNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.PanelZoneTypeSpecifiedLinkPropertySelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.ConnectTypeBeamToOtherSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.ConnectTypeBracesToOtherSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeFromColumnSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeSpecifiedAngleSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, Boolean)(Function(obj) obj.DeleteOptionNotSelected))
    End Sub
    ''' <summary>
    ''' Called by Apply after validation. Apply then reads only these Saved values, so any state not
    ''' copied here never reaches the assignment.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedPanelZoneType = _PanelZoneType
        SavedConnectType = _ConnectType
        SavedLocalAxesType = _LocalAxesType
        SavedApplyOption = _ApplyOption
        SavedDoublerPlateThickness = _DoublerPlateThickness.Value
        SavedMajorSpringStiffness = _MajorSpringStiffness.Value
        SavedMinorSpringStiffness = _MinorSpringStiffness.Value
        SavedLocalAxesAngle = _LocalAxesAngle.Value
        SavedSelectedLinkPropertyName = _SelectedLinkPropertyName
    End Sub
    ''' <summary>
    ''' Raises CanExecuteChanged and then re-announces ApplyCommand, so the button's enabled state
    ''' tracks lock and selection changes.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub
    ''' <summary>
    ''' fromOK is not read here. The flow is validate, save to shared fields, build the record from
    ''' the shared values, then invoke the assignment callback with the saved apply option.
    ''' </summary>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        ' Validation runs only while a view is attached. With _View set to Nothing the state is
        ' applied as it stands.
        If _View IsNot Nothing Then 'we change the view to nothing when we end the call back action
            If Not ValidateView(_View) Then
                ' A failed validation returns before SaveSharedData, so neither the shared values
                ' nor the model change.
                Exit Sub
            End If
        End If
        SaveSharedData()
        Dim zoneData As New CSIMDIForm.SAP2000Form.TYPanelZone : zoneData.Initialize()
        ' Each case writes the code for its type and only the inputs that type uses. For example,
        ' SpecifiedSpringProperties writes type 3 and the two spring constants, and it leaves
        ' doubler and LinkProp as Initialize set them.
        Select Case SavedPanelZoneType
            Case ePanelZoneType.ElasticPropertiesFromColumn
                zoneData.type = 1
            Case ePanelZoneType.ElasticPropertiesFromColumnWithDoubler
                zoneData.type = 2
                zoneData.doubler = SavedDoublerPlateThickness
            Case ePanelZoneType.SpecifiedSpringProperties
                zoneData.type = 3
                zoneData.MajorConstant = SavedMajorSpringStiffness
                zoneData.MinorConstant = SavedMinorSpringStiffness
            Case ePanelZoneType.SpecifiedLinkProperty
                zoneData.type = 4
                ' Turns the saved name into an index among the NLLinkProp entries through the
                ' GetIndex callback. The name came from the alive list built by
                ' UpdateLinkPropertyNameList.
                zoneData.LinkProp = CallBackDefinitions.GetIndex.Invoke("NLLinkProp", SAPData.NumberNLLinkProps, SavedSelectedLinkPropertyName)
                ' The angle is written only for a link property with Specified Angle. The
                ' PanelZoneType setter already resets Specified Angle for every other type.
                If SavedLocalAxesType = eLocalAxesType.SpecifiedAngle Then
                    zoneData.LocalAxisAngle = SavedLocalAxesAngle
                End If
        End Select
        ' Connectivity codes are 1 for beams and 2 for braces, the same numbers the eConnectType
        ' members carry.
        Select Case SavedConnectType
            Case eConnectType.BeamsToOtherObjects
                zoneData.Connectivity = 1
            Case eConnectType.BracesToOtherObjects
                zoneData.Connectivity = 2
        End Select
        ' LocalAxisFrom is written for every type. Since the setter forces From Column outside
        ' link properties, only the link property type can send 2 here.
        Select Case SavedLocalAxesType
            Case eLocalAxesType.FromColumn
                zoneData.LocalAxisFrom = 1
            Case eLocalAxesType.SpecifiedAngle
                zoneData.LocalAxisFrom = 2
        End Select
        'sap takes ownership here when assign is called
        CallBackDefinitions.AssignJointPanelZones.Invoke(zoneData, SavedApplyOption)
    End Sub
#End Region '"Form Routines"

#Region "Enumerations"
    ''' <summary>
    ''' The member values 1 to 4 equal the type codes Apply writes into the panel zone record.
    ''' Renumbering them would not change what Apply sends, because the Select Case maps each member
    ''' explicitly.
    ''' </summary>
    Public Enum ePanelZoneType
        ElasticPropertiesFromColumn = 1
        ElasticPropertiesFromColumnWithDoubler = 2
        SpecifiedSpringProperties = 3
        SpecifiedLinkProperty = 4
    End Enum
    ''' <summary>
    ''' Braces is allowed only with SpecifiedLinkProperty; the PanelZoneType setter enforces this.
    ''' </summary>
    Public Enum eConnectType
        BeamsToOtherObjects = 1
        BracesToOtherObjects = 2
    End Enum
    ''' <summary>
    ''' SpecifiedAngle is allowed only with SpecifiedLinkProperty; it is enforced alongside the
    ''' connect type rule.
    ''' </summary>
    Public Enum eLocalAxesType
        FromColumn = 1
        SpecifiedAngle = 2
    End Enum
#End Region  'Enumerations

#Region " Base Class Overrides "
    ''' <summary>
    ''' Returns True only for the four unit-typed properties it handles. Each passes the incoming
    ''' name, the reflected name, the shared saved value and the backing field to SetTextBoxDouble.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
        ' A missing text box is reported as not handled rather than raising an error.
        If oneTextBox Is Nothing Then Return False
        Dim OwnerType As Type = GetType(AssignJointPanelZonesViewModel)

        Select Case propertyName

            ' propertyName is matched against literal strings, while PropName is taken by
            ' reflection. Renaming a property means updating the literal here too.
            Case Is = "DoublerPlateThickness"
                Dim PropName As String = cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, cValueDouble)(Function(obj) obj.DoublerPlateThickness)
                Call SetTextBoxDouble(oneTextBox, propertyName, OwnerType, PropName, SavedDoublerPlateThickness, _DoublerPlateThickness)
                Return True

            Case Is = "MajorSpringStiffness"
                Dim PropName As String = cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, cValueDouble)(Function(obj) obj.MajorSpringStiffness)
                Call SetTextBoxDouble(oneTextBox, propertyName, OwnerType, PropName, SavedMajorSpringStiffness, _MajorSpringStiffness)
                Return True

            Case Is = "MinorSpringStiffness"
                Dim PropName As String = cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, cValueDouble)(Function(obj) obj.MinorSpringStiffness)
                Call SetTextBoxDouble(oneTextBox, propertyName, OwnerType, PropName, SavedMinorSpringStiffness, _MinorSpringStiffness)
                Return True

            Case Is = "LocalAxesAngle"
                Dim PropName As String = cReflectionHelper.GetPropertyName(Of AssignJointPanelZonesViewModel, cValueDouble)(Function(obj) obj.LocalAxesAngle)
                Call SetTextBoxDouble(oneTextBox, propertyName, OwnerType, PropName, SavedLocalAxesAngle, _LocalAxesAngle)
                Return True

        End Select

        ' Any other property name is left to the caller by returning False.
        Return False

    End Function
#End Region

End Class
End Namespace
