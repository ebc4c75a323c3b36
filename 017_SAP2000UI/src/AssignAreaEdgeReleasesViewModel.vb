' Backs a dialog that assigns edge releases and partial-fixity spring stiffnesses to the selected
' area objects. The view binds to five release flags and five stiffness values, which always show
' one slot of the shared EdgeRelease array. Slot 0 holds the pattern used for every edge, and
' slots 1 to NumberPoints hold per-edge patterns. Switching mode or stepping between edges goes
' through MoveToNewPoint, which first writes the displayed values back into the slot named by
' LastPointNumber and then loads the slot named by CurrentPointNumber, so both indices must be set
' before it is called. FormActivated sizes the array from the selected area objects, and Apply
' stores the displayed slot, saves the dialog state to shared fields and sends the assembled list
' through CallBackDefinitions.AssignAreaEdgeReleases.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports CSIMDIForm.SAP2000Form

Namespace SAP2000UI
Public Class AssignAreaEdgeReleasesViewModel
    Inherits ViewModelBaseAssign

#Region "Enums"
    ''' <summary>
    ''' The three modes of the dialog. Numbering starts at 1, so the default value 0 of an unset
    ''' variable matches none of them.
    ''' </summary>
    Enum eEdgeReleaseOption
        None = 1
        OnSelectedEdges
        SpecifiedEdgeByEdge
    End Enum

#End Region
#Region "Saved Information"
    ''' <summary>
    ''' Shared fields keep the last applied state across instances of the dialog. SaveSharedData
    ''' fills them, DoNewActions restores the mode and release flags from them, and SetTextBox
    ''' receives the stiffness ones.
    ''' </summary>
    Private Shared SavedEdgeReleaseOption As eEdgeReleaseOption = eEdgeReleaseOption.None
    Private Shared SavedIsReleasedInPlaneShear As Boolean = False
    Private Shared SavedIsReleasedInPlaneDirect As Boolean = False
    Private Shared SavedIsReleasedOutOfPlaneShear As Boolean = False
    Private Shared SavedIsReleasedBendingMoment As Boolean = False
    Private Shared SavedIsReleasedTwistingMoment As Boolean = False
    Private Shared SavedSpringStiffnessInPlaneShear As Double = 0.0
    Private Shared SavedSpringStiffnessInPlaneDirect As Double = 0.0
    Private Shared SavedSpringStiffnessOutOfPlaneShear As Double = 0.0
    Private Shared SavedSpringStiffnessBendingMoment As Double = 0.0
    Private Shared SavedSpringStiffnessTwistingMoment As Double = 0.0
#End Region
#Region "Private Variables"
    ''' <summary>
    ''' Shared per-edge release patterns indexed by slot: index 0 is the all-edges pattern and
    ''' indices 1 to NumberPoints are single edges. The array starts with only slot 0 and
    ''' FormActivated resizes it, so its contents also outlive one instance.
    ''' </summary>
    Private Shared EdgeRelease(0) As S_ShellEdgeRelease
    Private _EdgeReleaseOption As eEdgeReleaseOption
    Private _IsReleasedInPlaneShear As Boolean
    Private _IsReleasedInPlaneDirect As Boolean
    Private _IsReleasedOutOfPlaneShear As Boolean
    Private _IsReleasedBendingMoment As Boolean
    Private _IsReleasedTwistingMoment As Boolean
    ''' <summary>
    ''' Bound stiffness values for the slot currently shown; MoveToNewPoint copies their Value to
    ''' and from SpringStiffness in the matching slot.
    ''' </summary>
    Private _SpringStiffnessInPlaneShear As ViewModelBase.cValueDouble
    Private _SpringStiffnessInPlaneDirect As ViewModelBase.cValueDouble
    Private _SpringStiffnessOutOfPlaneShear As ViewModelBase.cValueDouble
    Private _SpringStiffnessBendingMoment As ViewModelBase.cValueDouble
    Private _SpringStiffnessTwistingMoment As ViewModelBase.cValueDouble
    Private _EdgeNumberList As New List(Of String) 'didn't end up being used in the form
    Private _EdgeEndPointLabelsList As New List(Of String) 'didn't end up being used in the form
    ''' <summary>
    ''' Slot whose displayed values MoveToNewPoint writes back before loading another; -1, or
    ''' anything above NumberPoints, means nothing is stored.
    ''' </summary>
    Private LastPointNumber As Integer = 0
    ''' <summary>
    ''' Edge remembered when leaving edge-by-edge mode so that returning resumes on it; starts at
    ''' edge 1.
    ''' </summary>
    Private LastEdgeByEdgePointNumber As Integer = 1
    ''' <summary>
    ''' Slot currently shown: -1 in None mode (nothing loaded), 0 for the all-edges pattern, 1 to
    ''' NumberPoints for a single edge.
    ''' </summary>
    Private CurrentPointNumber As Integer = -1
    ''' <summary>
    ''' Edge count of the selected area object with the most points, set by FormActivated; once the
    ''' array is resized it is also the upper bound of EdgeRelease.
    ''' </summary>
    Private NumberPoints As Integer = 0
    ''' <summary>
    ''' Index into SAPData.AreaObjects of that largest selected object, used by EdgeEndPointLabels
    ''' to name the end points of an edge.
    ''' </summary>
    Private SelectedAreaObjectIndex As Integer

#End Region

#Region "Public Constructors"
    ''' <summary>
    ''' Gives the shared slot 0 its initial values before any instance uses the array.
    ''' </summary>
    Shared Sub New()
        EdgeRelease(0).Initialize()
    End Sub
    Public Sub New()
        MyBase.New
        Call DoNewActions()
    End Sub
    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        Call DoNewActions()
    End Sub
    ''' <summary>
    ''' Shared setup of both constructors, and the order matters. Saved flags are restored before
    ''' the view is created, and the Activated handler is attached only when a view exists.
    ''' FormActivated is then called once directly so NumberPoints, the array size and
    ''' CurrentPointNumber are valid before the first activation.
    ''' </summary>
    Private Sub DoNewActions()
        _EdgeReleaseOption = SavedEdgeReleaseOption
        _IsReleasedInPlaneShear = SavedIsReleasedInPlaneShear
        _IsReleasedInPlaneDirect = SavedIsReleasedInPlaneDirect
        _IsReleasedOutOfPlaneShear = SavedIsReleasedOutOfPlaneShear
        _IsReleasedBendingMoment = SavedIsReleasedBendingMoment
        _IsReleasedTwistingMoment = SavedIsReleasedTwistingMoment
        'set spin buttons
        CurrentPointNumber = 0
        NumberPoints = 0
        CreateView(ViewEnum.AssignAreaEdgeReleases, Nothing)
        UpdateClearAllEdgeReleases()
        'update activated event
        If View IsNot Nothing Then
            AddHandler View.Activated, AddressOf FormActivated
        End If
        Call FormActivated(Nothing, Nothing)

    End Sub
#End Region

#Region "Public Properties"

#Region "Edge Release Options"
    ''' <summary>
    ''' Changing the mode is where the displayed values are stored into the slot of the old mode and
    ''' replaced by those of the new slot; notifications for the derived properties go out first.
    ''' </summary>
    Public Property EdgeReleaseOption As eEdgeReleaseOption
        Get
            Return _EdgeReleaseOption
        End Get
        Set(value As eEdgeReleaseOption)
            ' Remembers the mode being left so its displayed values can be written back to the
            ' right slot.
            Dim oldRelease As eEdgeReleaseOption = _EdgeReleaseOption
            _EdgeReleaseOption = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, eEdgeReleaseOption)(Function(obj) obj.EdgeReleaseOption))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, String)(Function(obj) obj.EdgeNumber))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, String)(Function(obj) obj.EdgeEndPointLabels))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsEdgeReleases))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.EdgeByEdgeSelected))
            ' Points LastPointNumber at the slot shown under the old mode: -1 for None so nothing
            ' is stored, 0 for the all-edges pattern, or the current edge. In the edge-by-edge
            ' case that edge is also remembered for a later return.
            Select Case oldRelease
                Case eEdgeReleaseOption.None
                    LastPointNumber = -1
                Case eEdgeReleaseOption.OnSelectedEdges
                    LastPointNumber = 0
                Case eEdgeReleaseOption.SpecifiedEdgeByEdge
                    LastPointNumber = CurrentPointNumber
                    LastEdgeByEdgePointNumber = CurrentPointNumber
            End Select

            ' Chooses the slot to show under the new mode. For example, leaving edge-by-edge mode
            ' on edge 3 for all edges stores the display into EdgeRelease(3) and loads slot 0.
            ' Coming back reloads edge 3, or edge 1 if NumberPoints has since dropped below 3. In
            ' None mode nothing is loaded; UpdateReleaseEnabled then clears the release flags
            ' while the stiffness values stay as they were.
            Select Case _EdgeReleaseOption
                Case eEdgeReleaseOption.None
                    CurrentPointNumber = -1
                Case eEdgeReleaseOption.OnSelectedEdges
                    CurrentPointNumber = 0
                Case eEdgeReleaseOption.SpecifiedEdgeByEdge
                    CurrentPointNumber = LastEdgeByEdgePointNumber
                    If CurrentPointNumber > NumberPoints Then CurrentPointNumber = 1
            End Select

            ' Must follow both Select blocks, since it uses the LastPointNumber and
            ' CurrentPointNumber just set.
            MoveToNewPoint()
            UpdateReleaseEnabled()
        End Set

    End Property

    ''' <summary>
    ''' Shows the edge number only in edge-by-edge mode with a valid edge; the Integer is converted
    ''' to text, so edge 3 shows as "3".
    ''' </summary>
    Public ReadOnly Property EdgeNumber As String
        Get
            If CurrentPointNumber < 1 OrElse CurrentPointNumber > NumberPoints OrElse EdgeReleaseOption <> eEdgeReleaseOption.SpecifiedEdgeByEdge Then Return ""
            Return CurrentPointNumber
        End Get
    End Property

    ''' <summary>
    ''' Names the two end points of the current edge from the point list of the largest selected
    ''' area object. Edge i runs from point i to point i+1 and the last edge wraps to point 1, so
    ''' with 4 points edge 4 shows the names of points 4 and 1, joined by a semicolon and two
    ''' spaces. With several area objects selected, the text is the translated Multiple label.
    ''' </summary>
    Public ReadOnly Property EdgeEndPointLabels As String
        Get
            If CurrentPointNumber < 1 OrElse CurrentPointNumber > NumberPoints Then Return ""
            If SAPData.NumberSelectedAreaObjects = 0 OrElse EdgeReleaseOption <> eEdgeReleaseOption.SpecifiedEdgeByEdge Then
                Return ""
            ElseIf SAPData.NumberSelectedAreaObjects = 1 Then
                Dim point1 As Integer = CurrentPointNumber
                Dim point2 As Integer = CurrentPointNumber + 1
                If point2 > NumberPoints Then point2 = 1
                Dim sb As New Text.StringBuilder
                sb.Append(SAPData.PointObjects(SAPData.AreaObjects(SelectedAreaObjectIndex).point(point1)).Name)
                sb.Append(";")
                sb.Append(Space(2))
                sb.Append(SAPData.PointObjects(SAPData.AreaObjects(SelectedAreaObjectIndex).point(point2)).Name)
                Return sb.ToString()
            End If
            Return txtMultiple
        End Get
    End Property
#End Region

#Region "Edge Release Data"
    ''' <summary>
    ''' Each release flag setter also refreshes the Clear All command, whose enabled state depends
    ''' on whether any flag is set.
    ''' </summary>
    Public Property IsReleasedInPlaneShear As Boolean
        Get
            Return _IsReleasedInPlaneShear
        End Get
        Set(value As Boolean)
            _IsReleasedInPlaneShear = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsReleasedInPlaneShear))
            UpdateClearAllEdgeReleases()
        End Set
    End Property

    Public Property IsReleasedInPlaneDirect As Boolean
        Get
            Return _IsReleasedInPlaneDirect
        End Get
        Set(value As Boolean)
            _IsReleasedInPlaneDirect = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsReleasedInPlaneDirect))
            UpdateClearAllEdgeReleases()
        End Set
    End Property

    Public Property IsReleasedOutOfPlaneShear As Boolean
        Get
            Return _IsReleasedOutOfPlaneShear
        End Get
        Set(value As Boolean)
            _IsReleasedOutOfPlaneShear = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsReleasedOutOfPlaneShear))
            UpdateClearAllEdgeReleases()
        End Set
    End Property

    Public Property IsReleasedBendingMoment As Boolean
        Get
            Return _IsReleasedBendingMoment
        End Get
        Set(value As Boolean)
            _IsReleasedBendingMoment = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsReleasedBendingMoment))
            UpdateClearAllEdgeReleases()
        End Set
    End Property

    Public Property IsReleasedTwistingMoment As Boolean
        Get
            Return _IsReleasedTwistingMoment
        End Get
        Set(value As Boolean)
            _IsReleasedTwistingMoment = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsReleasedTwistingMoment))
            UpdateClearAllEdgeReleases()
        End Set
    End Property

#End Region

#Region "Partial Restraints Locked together"
    ''' <summary>
    ''' Stiffness inputs must be present, numeric and not negative; these three in-plane and shear
    ''' springs use an area-stiffness-per-length unit.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.AreaStiffness_der_Length)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
    Public Property SpringStiffnessInPlaneShear() As ViewModelBase.cValueDouble
        Get
            Return _SpringStiffnessInPlaneShear
        End Get
        Set(value As ViewModelBase.cValueDouble)
            _SpringStiffnessInPlaneShear = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessInPlaneShear))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.AreaStiffness_der_Length)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
    Public Property SpringStiffnessInPlaneDirect() As ViewModelBase.cValueDouble
        Get
            Return _SpringStiffnessInPlaneDirect
        End Get
        Set(value As ViewModelBase.cValueDouble)
            _SpringStiffnessInPlaneDirect = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessInPlaneDirect))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.AreaStiffness_der_Length)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
    Public Property SpringStiffnessOutOfPlaneShear() As ViewModelBase.cValueDouble
        Get
            Return _SpringStiffnessOutOfPlaneShear
        End Get
        Set(value As ViewModelBase.cValueDouble)
            _SpringStiffnessOutOfPlaneShear = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessOutOfPlaneShear))
        End Set
    End Property

    ''' <summary>
    ''' The two moment springs use a partial-stiffness-per-angle unit, with the same three
    ''' validation rules.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.PartialStiffness__der_Angle)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
    Public Property SpringStiffnessBendingMoment() As ViewModelBase.cValueDouble
        Get
            Return _SpringStiffnessBendingMoment
        End Get
        Set(value As ViewModelBase.cValueDouble)
            _SpringStiffnessBendingMoment = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessBendingMoment))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.PartialStiffness__der_Angle)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule))>
    Public Property SpringStiffnessTwistingMoment() As ViewModelBase.cValueDouble
        Get
            Return _SpringStiffnessTwistingMoment
        End Get
        Set(value As ViewModelBase.cValueDouble)
            _SpringStiffnessTwistingMoment = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessTwistingMoment))
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Derived from EdgeReleaseOption, so the option setter raises change notifications for this
    ''' and for EdgeByEdgeSelected.
    ''' </summary>
    Public ReadOnly Property IsEdgeReleases As Boolean
        Get
            Return EdgeReleaseOption <> eEdgeReleaseOption.None
        End Get
    End Property

    Public ReadOnly Property EdgeByEdgeSelected As Boolean
        Get
            Return EdgeReleaseOption = eEdgeReleaseOption.SpecifiedEdgeByEdge
        End Get
    End Property

    ''' <summary>
    ''' Reads the live selection count, so it is re-announced on activation and on selection change.
    ''' </summary>
    Public ReadOnly Property AreaObjectsAreSelected As Boolean
        Get
            Return SAPData.NumberSelectedAreaObjects > 0
        End Get
    End Property

#End Region
#Region "Commands"
    ''' <summary>
    ''' Each read returns a new command object; Apply is wrapped in a lambda so its optional fromOK
    ''' argument stays False.
    ''' </summary>
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            Return New AssignCommandDelegate(Sub() Apply())
        End Get
    End Property

    ''' <summary>
    ''' The enabled state is captured from ReleaseIsSelected when the command object is built.
    ''' UpdateClearAllEdgeReleases therefore raises a property change after any flag changes, so the
    ''' view reads a fresh object.
    ''' </summary>
    Public ReadOnly Property ClearAllEdgeReleasesCommand As ClearAllEdgeReleasesCommandDelegate
        Get
            Return New ClearAllEdgeReleasesCommandDelegate(AddressOf ClearAllEdgeReleases, ReleaseIsSelected())
        End Get
    End Property

    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

    Public ReadOnly Property GetValuesFromCurrentlySelectedAreaObjectCommand As GetValuesFromCurrentlySelectedAreaObjectCommandDelegate
        Get
            Return New GetValuesFromCurrentlySelectedAreaObjectCommandDelegate(AddressOf GetValuesFromCurrentlySelectedAreaObject)
        End Get
    End Property

    ''' <summary>
    ''' The four navigation commands step CurrentPointNumber between edge 1 and NumberPoints.
    ''' </summary>
    Public ReadOnly Property MoveFirstCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf MoveFirst)
        End Get
    End Property

    Public ReadOnly Property MovePreviousCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf MovePrevious)
        End Get
    End Property

    Public ReadOnly Property MoveNextCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf MoveNext)
        End Get
    End Property

    Public ReadOnly Property MoveLastCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf MoveLast)
        End Get
    End Property
#End Region
#Region "Public Shared Properties"
    Overrides ReadOnly Property TranslationKey As String
        Get
            Return "AssignAreaEdgeReleases"
        End Get
    End Property
#Region "Title and labels"
    Public ReadOnly Property txtAssignAreaEdgeReleases As String
        Get
            Return GetTranslation("Assign Area Edge Releases")
        End Get
    End Property

    Public ReadOnly Property txtEdgeReleaseOptions As String
        Get
            Return GetTranslation("Edge Release Options")
        End Get
    End Property

    Public ReadOnly Property txtNoEdgeReleasesDeleteAnyExistingEdgeReleases As String
        Get
            Return GetTranslation("No Edge Releases - Delete Any Existing Edge Releases")
        End Get
    End Property

    Public ReadOnly Property txtEdgeReleasesonSelectedAreaObjectEdges As String
        Get
            Return GetTranslation("Edge Releases on Selected Area Object Edges")
        End Get
    End Property

    Public ReadOnly Property txtEdgeReleasesSpecifiedEdgeByEdge As String
        Get
            Return GetTranslation("Edge Releases Specified Edge-By-Edge")
        End Get
    End Property

    Public ReadOnly Property txtEdgeNumber As String
        Get
            Return GetTranslation("Edge Number")
        End Get
    End Property

    Public ReadOnly Property txtEdgeEndPointLabels As String
        Get
            Return GetTranslation("Edge End Point Labels")
        End Get
    End Property

    Public ReadOnly Property txtEdgeReleaseData As String
        Get
            Return GetTranslation("Edge Release Data")
        End Get
    End Property

    Public ReadOnly Property txtRelease As String
        Get
            Return GetTranslation("Release")
        End Get
    End Property

    Public ReadOnly Property txtPartialFixitySprings As String
        Get
            Return GetTranslation("Partial Fixity Springs")
        End Get
    End Property

    Public ReadOnly Property txtInplaneShearForceAlongEdge As String
        Get
            Return GetTranslation("In-plane Shear Force Along Edge (1)")
        End Get
    End Property

    Public ReadOnly Property txtInplaneDirectForceNormaltoEdge As String
        Get
            Return GetTranslation("In-plane Direct Force Normal to Edge (2)")
        End Get
    End Property

    Public ReadOnly Property txtOutofplaneShearForceAlongEdge As String
        Get
            Return GetTranslation("Out-of-plane Shear Force Along Edge (3)")
        End Get
    End Property

    Public ReadOnly Property txtBendingMomentAboutEdge As String
        Get
            Return GetTranslation("Bending Moment About Edge (1)")
        End Get
    End Property

    Public ReadOnly Property txtTwistingMomentAlongEdge As String
        Get
            Return GetTranslation("Twisting Moment Along Edge (2)")
        End Get
    End Property

    Public ReadOnly Property txtClearAllEdgeReleases As String
        Get
            Return GetTranslation("Clear All Edge Releases")
        End Get
    End Property

    Public ReadOnly Property txtGetValuesfromCurrentlySelectedAreaObject As String
        Get
            Return GetTranslation("Get Values from Currently Selected Area Object")
        End Get
    End Property

    ''' <summary>
    ''' Also used as the end-point label text when several area objects are selected.
    ''' </summary>
    Public ReadOnly Property txtMultiple As String
        Get
            Return GetTranslation("Multiple")
        End Get
    End Property

#End Region

#End Region

#Region "Overriding Public Properties"
    Public Overrides ReadOnly Property SAP2000HelpTopic() As ZENLELIX.Core.UI.eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.DefineAreaEdgeReleases
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.DefineAreaEdgeReleases
        End Get
    End Property

#End Region

#Region "Form Load and Activate"
    ''' <summary>
    ''' Runs on each view activation and once from DoNewActions. With no area objects selected it
    ''' forces None mode through the property setter, which stores the displayed values into the old
    ''' slot and clears the release flags.
    ''' </summary>
    Private Sub FormActivated(sender As Object, e As EventArgs)
        Dim maxNumpnt As Integer = 0
        'get max numpnts if select areas
        If SAPData.NumberSelectedAreaObjects = 0 Then
            If EdgeReleaseOption <> eEdgeReleaseOption.None Then
                EdgeReleaseOption = eEdgeReleaseOption.None
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, eEdgeReleaseOption)(Function(obj) obj.EdgeReleaseOption))
            End If
        End If
        'Get the maximum number of edges from among the selected area objects
        'to set the range for the Edge Number spin button
        SelectedAreaObjectIndex = 0
        ' Reloads area and point objects through the callbacks, then finds the alive, selected
        ' area object with the most points. The strict comparison keeps the first one on a tie:
        ' selected objects with 3, 4 and 4 points give maxNumpnt 4 and the index of the first
        ' 4-point object.
        If SAPData.NumberSelectedAreaObjects > 0 Then
            CallBackDefinitions.GetAreaObjects(SAPData.NumberAreaObjects, SAPData.AreaObjects)
            CallBackDefinitions.GetPointObjects(SAPData.NumberPointObjects, SAPData.PointObjects)
            For i As Integer = 1 To SAPData.NumberAreaObjects
                If SAPData.AreaObjects(i).alive AndAlso SAPData.AreaObjects(i).Selected AndAlso SAPData.AreaObjects(i).numpnts > maxNumpnt Then
                    maxNumpnt = SAPData.AreaObjects(i).numpnts
                    SelectedAreaObjectIndex = i
                End If
            Next i
            ' Resizes the shared array so its upper bound equals NumberPoints. ReDim Preserve
            ' keeps existing slots and drops those above a smaller size; the loop initializes only
            ' the slots above the old NumberPoints.
            If maxNumpnt <> NumberPoints OrElse UBound(EdgeRelease) <> maxNumpnt Then
                Dim oldNumpnt As Integer = NumberPoints
                NumberPoints = maxNumpnt
                If NumberPoints < 1 Then NumberPoints = 1 'always at least one point, in case number of points or current point number is changed
                ReDim Preserve EdgeRelease(NumberPoints)
                If oldNumpnt < NumberPoints Then
                    For i As Integer = oldNumpnt + 1 To NumberPoints
                        EdgeRelease(i).Initialize()
                    Next i
                End If
            End If
            'Make sure the Edge Number corresponds to a point that exists
            If CurrentPointNumber < 1 OrElse CurrentPointNumber > NumberPoints Then
                Select Case EdgeReleaseOption
                    Case eEdgeReleaseOption.None
                        CurrentPointNumber = 1
                    Case eEdgeReleaseOption.OnSelectedEdges
                        CurrentPointNumber = 0
                    Case eEdgeReleaseOption.SpecifiedEdgeByEdge
                        CurrentPointNumber = 1
                End Select
            End If

        End If
        ' Applies also when nothing is selected: a slot above NumberPoints falls back to 0 when
        ' there are no edges, otherwise to edge 1.
        If CurrentPointNumber > NumberPoints Then
            If NumberPoints = 0 Then
                CurrentPointNumber = 0 'don't include points
            Else
                CurrentPointNumber = 1
            End If
        End If
        ' Whenever there is at least one point, a 0 is replaced by 1 unless the all-edges option is
        ' chosen. After this, CurrentPointNumber is 0 only for the all-edges option or when
        ' NumberPoints is 0.
        If CurrentPointNumber = 0 AndAlso NumberPoints > 0 AndAlso EdgeReleaseOption <> eEdgeReleaseOption.OnSelectedEdges Then CurrentPointNumber = 1

        ' The edge number, end-point labels and selection flag depend on values just recomputed,
        ' so the view is told to read them again.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, String)(Function(obj) obj.EdgeNumber))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, String)(Function(obj) obj.EdgeEndPointLabels))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.AreaObjectsAreSelected))
    End Sub


#End Region

#Region "Functions"
    Protected Overrides Sub UnitsWereChanged()
    End Sub

    ''' <summary>
    ''' Gives the base class the selected area object count as this dialog's selection count.
    ''' </summary>
    Protected Overrides Function NumberSelectedObjects() As Integer
        Return SAPData.NumberSelectedAreaObjects
    End Function

    ''' <summary>
    ''' Copies the current display into the shared fields so the next instance opens with the same
    ''' mode and flags. The stiffness values are read through Value, so the five stiffness fields
    ''' must be set when this runs.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedEdgeReleaseOption = _EdgeReleaseOption
        SavedIsReleasedInPlaneShear = _IsReleasedInPlaneShear
        SavedIsReleasedInPlaneDirect = _IsReleasedInPlaneDirect
        SavedIsReleasedOutOfPlaneShear = _IsReleasedOutOfPlaneShear
        SavedIsReleasedBendingMoment = _IsReleasedBendingMoment
        SavedIsReleasedTwistingMoment = _IsReleasedTwistingMoment
        SavedSpringStiffnessInPlaneShear = _SpringStiffnessInPlaneShear.Value
        SavedSpringStiffnessInPlaneDirect = _SpringStiffnessInPlaneDirect.Value
        SavedSpringStiffnessOutOfPlaneShear = _SpringStiffnessOutOfPlaneShear.Value
        SavedSpringStiffnessBendingMoment = _SpringStiffnessBendingMoment.Value
        SavedSpringStiffnessTwistingMoment = _SpringStiffnessTwistingMoment.Value
    End Sub

    ''' <summary>
    ''' Same pattern as UpdateClearAllEdgeReleases: the property change makes the view fetch a new
    ''' command object and query CanExecute again.
    ''' </summary>
    Protected Overrides Sub UpdateApply()
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' Stops if view validation fails. Setting LastPointNumber to CurrentPointNumber makes
    ''' MoveToNewPoint store the displayed values into the current slot and reload them, so an edit
    ''' not yet stored by navigation is included. In None mode both are -1 and nothing is stored.
    ''' </summary>
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)
        If _View IsNot Nothing AndAlso Not ValidateView(_View) Then Exit Sub
        LastPointNumber = CurrentPointNumber
        MoveToNewPoint()
        SaveSharedData()


        ' Builds the list passed to the callback. In None mode it holds NumberPoints freshly
        ' initialized entries, for all edges a single entry from slot 0, and edge by edge one
        ' entry per edge from slot 1 upward.
        Dim NewEdgeRelease = New List(Of S_ShellEdgeRelease)

        'define edge release
        Select Case _EdgeReleaseOption
            Case eEdgeReleaseOption.None
                'set no releases
                For i As Integer = 1 To NumberPoints
                    Dim oneRelease As New S_ShellEdgeRelease
                    oneRelease.Initialize()
                    NewEdgeRelease.Add(oneRelease)
                Next i
            Case eEdgeReleaseOption.OnSelectedEdges
                'copy current pattern to all edges
                Dim oneRelease As S_ShellEdgeRelease = EdgeRelease(0).Clone()
                ' Alive ends True only when at least one of release indices 1 to 5 is set; for
                ' example, a pattern with only IsReleased(3) set stops the loop at j = 3 with
                ' Alive True.
                oneRelease.Alive = False 'just needed to check if any releases selected
                For j As Integer = 1 To 5
                    If oneRelease.IsReleased(j) Then
                        oneRelease.Alive = True
                        Exit For 'just needed to see if any selected
                    End If
                Next j
                NewEdgeRelease.Add(oneRelease)

            Case eEdgeReleaseOption.SpecifiedEdgeByEdge
                'copy pattern edge by edge
                For i As Integer = 1 To NumberPoints
                    ' Alive follows the same any-release test as the all-edges case, decided per
                    ' edge.
                    Dim oneRelease As S_ShellEdgeRelease = EdgeRelease(i).Clone()
                    oneRelease.Alive = False 'just needed to check if any releases selected
                    For j As Integer = 1 To 5
                        If oneRelease.IsReleased(j) Then
                            oneRelease.Alive = True
                            Exit For 'just needed to see if any selected
                        End If
                    Next j
                    NewEdgeRelease.Add(oneRelease)
                Next i

        End Select
        CallBackDefinitions.AssignAreaEdgeReleases(NewEdgeRelease)


    End Sub

    ''' <summary>
    ''' Sets the mode field directly, bypassing the setter, so the displayed values are not stored
    ''' into any slot. The EdgeRelease slots keep their contents; only the display and the shown
    ''' slot number change.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        _EdgeReleaseOption = eEdgeReleaseOption.None
        If NumberPoints = 0 Then
            CurrentPointNumber = 0
        Else
            CurrentPointNumber = 1
        End If

        _IsReleasedInPlaneShear = False
        _IsReleasedInPlaneDirect = False
        _IsReleasedOutOfPlaneShear = False
        _IsReleasedBendingMoment = False
        _IsReleasedTwistingMoment = False
        _SpringStiffnessInPlaneShear.Value = 0.0
        _SpringStiffnessInPlaneDirect.Value = 0.0
        _SpringStiffnessOutOfPlaneShear.Value = 0.0
        _SpringStiffnessBendingMoment.Value = 0.0
        _SpringStiffnessTwistingMoment.Value = 0.0
        UpdateOnPropertyChangedForAllProperties()
    End Sub

    ''' <summary>
    ''' Clears only the displayed flags and stiffnesses. The shown slot receives these zeros the
    ''' next time MoveToNewPoint stores it, for example on navigation or Apply.
    ''' </summary>
    Private Sub ClearAllEdgeReleases()
        _IsReleasedInPlaneShear = False
        _IsReleasedInPlaneDirect = False
        _IsReleasedOutOfPlaneShear = False
        _IsReleasedBendingMoment = False
        _IsReleasedTwistingMoment = False
        _SpringStiffnessInPlaneShear.Value = 0.0
        _SpringStiffnessInPlaneDirect.Value = 0.0
        _SpringStiffnessOutOfPlaneShear.Value = 0.0
        _SpringStiffnessBendingMoment.Value = 0.0
        _SpringStiffnessTwistingMoment.Value = 0.0
        UpdateOnPropertyChangedForAllProperties()
    End Sub

    ''' <summary>
    ''' Asks the callback for the edge releases of the single selected area object and does nothing
    ''' when it reports none selected. data must hold at least NumberPoints+1 entries, since indices
    ''' 1 to NumberPoints are copied. The mode field is set directly and LastPointNumber is -1, so
    ''' MoveToNewPoint loads edge 1 without first overwriting a freshly copied slot with the old
    ''' display.
    ''' </summary>
    Private Sub GetValuesFromCurrentlySelectedAreaObject()
        Dim data() As S_ShellEdgeRelease = Nothing
        Dim selected As Boolean
        CallBackDefinitions.GetEdgeReleaseOnSelectedAreaObject(data, selected)
        If selected = False Then Exit Sub

        For i As Integer = 1 To NumberPoints
            EdgeRelease(i) = data(i).Clone()
        Next i

        LastPointNumber = -1
        CurrentPointNumber = 1
        _EdgeReleaseOption = eEdgeReleaseOption.SpecifiedEdgeByEdge
        MoveToNewPoint()
    End Sub

    ''' <summary>
    ''' Raises change notifications for every bound value, then reapplies the None-mode clearing and
    ''' refreshes Clear All. MoveToNewPoint ends with this call so the view always shows the slot
    ''' just loaded.
    ''' </summary>
    Private Sub UpdateOnPropertyChangedForAllProperties()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, eEdgeReleaseOption)(Function(obj) obj.EdgeReleaseOption))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, String)(Function(obj) obj.EdgeNumber))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, String)(Function(obj) obj.EdgeEndPointLabels))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsReleasedInPlaneShear))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsReleasedInPlaneDirect))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsReleasedOutOfPlaneShear))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsReleasedBendingMoment))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsReleasedTwistingMoment))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessInPlaneShear))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessInPlaneDirect))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessOutOfPlaneShear))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessBendingMoment))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessTwistingMoment))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsEdgeReleases))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.EdgeByEdgeSelected))
        UpdateReleaseEnabled()
        UpdateClearAllEdgeReleases()
    End Sub

    Private Sub UpdateClearAllEdgeReleases()
        ClearAllEdgeReleasesCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, ClearAllEdgeReleasesCommandDelegate)(Function(obj) obj.ClearAllEdgeReleasesCommand))
    End Sub

    ''' <summary>
    ''' True when any of the five displayed release flags is set; read when
    ''' ClearAllEdgeReleasesCommand builds its command object.
    ''' </summary>
    Private Function ReleaseIsSelected() As Boolean
        If _IsReleasedInPlaneShear Then Return True
        If _IsReleasedInPlaneDirect Then Return True
        If _IsReleasedOutOfPlaneShear Then Return True
        If _IsReleasedBendingMoment Then Return True
        If _IsReleasedTwistingMoment Then Return True
        Return False
    End Function

    ''' <summary>
    ''' In None mode the release flags are forced off and announced again, while the stiffness
    ''' values are left as they are; in the release modes nothing changes.
    ''' </summary>
    Private Sub UpdateReleaseEnabled()
        If EdgeReleaseOption = eEdgeReleaseOption.None Then 'zero all values
            _IsReleasedInPlaneShear = False
            _IsReleasedInPlaneDirect = False
            _IsReleasedOutOfPlaneShear = False
            _IsReleasedBendingMoment = False
            _IsReleasedTwistingMoment = False
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsReleasedInPlaneShear))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsReleasedInPlaneDirect))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsReleasedOutOfPlaneShear))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsReleasedBendingMoment))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsReleasedTwistingMoment))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.IsEdgeReleases))
        End If
    End Sub

    Private Sub UpdateDisplayedEdgeRelease()
        'None needed
    End Sub

    ''' <summary>
    ''' Each navigation method exits when already at the target end. It records the shown slot in
    ''' LastPointNumber so its values are stored, then lets MoveToNewPoint load the new edge.
    ''' </summary>
    Private Sub MoveFirst()
        If CurrentPointNumber = 1 Then Exit Sub
        LastPointNumber = CurrentPointNumber
        CurrentPointNumber = 1
        MoveToNewPoint()
    End Sub

    Private Sub MovePrevious()
        If CurrentPointNumber = 1 Then Exit Sub
        LastPointNumber = CurrentPointNumber
        CurrentPointNumber -= 1
        MoveToNewPoint()
    End Sub

    Private Sub MoveNext()
        If CurrentPointNumber = NumberPoints Then Exit Sub
        LastPointNumber = CurrentPointNumber
        CurrentPointNumber += 1
        MoveToNewPoint()
    End Sub

    Private Sub MoveLast()
        If CurrentPointNumber = NumberPoints Then Exit Sub
        LastPointNumber = CurrentPointNumber
        CurrentPointNumber = NumberPoints
        MoveToNewPoint()
    End Sub

    ''' <summary>
    ''' The bound values and a slot use different index orders: in-plane direct is 1, in-plane shear
    ''' 2, bending 3, out-of-plane shear 4 and twisting 5. Both blocks must use the same mapping, or
    ''' values would shift between actions while navigating.
    ''' </summary>
    Private Sub MoveToNewPoint()
        'save values from current point
        If LastPointNumber >= 0 AndAlso LastPointNumber <= NumberPoints Then
            With EdgeRelease(LastPointNumber)
                .IsReleased(2) = _IsReleasedInPlaneShear
                .IsReleased(1) = _IsReleasedInPlaneDirect
                .IsReleased(4) = _IsReleasedOutOfPlaneShear
                .IsReleased(3) = _IsReleasedBendingMoment
                .IsReleased(5) = _IsReleasedTwistingMoment
                .SpringStiffness(2) = _SpringStiffnessInPlaneShear.Value
                .SpringStiffness(1) = _SpringStiffnessInPlaneDirect.Value
                .SpringStiffness(4) = _SpringStiffnessOutOfPlaneShear.Value
                .SpringStiffness(3) = _SpringStiffnessBendingMoment.Value
                .SpringStiffness(5) = _SpringStiffnessTwistingMoment.Value
            End With
        End If

        'set values for new labels
        If CurrentPointNumber >= 0 Then
            With EdgeRelease(CurrentPointNumber)
                _IsReleasedInPlaneShear = .IsReleased(2)
                _IsReleasedInPlaneDirect = .IsReleased(1)
                _IsReleasedOutOfPlaneShear = .IsReleased(4)
                _IsReleasedBendingMoment = .IsReleased(3)
                _IsReleasedTwistingMoment = .IsReleased(5)
                _SpringStiffnessInPlaneShear.Value = .SpringStiffness(2)
                _SpringStiffnessInPlaneDirect.Value = .SpringStiffness(1)
                _SpringStiffnessOutOfPlaneShear.Value = .SpringStiffness(4)
                _SpringStiffnessBendingMoment.Value = .SpringStiffness(3)
                _SpringStiffnessTwistingMoment.Value = .SpringStiffness(5)
            End With
        End If

        UpdateOnPropertyChangedForAllProperties()
    End Sub

#End Region

#Region "Overriding functions"
    ''' <summary>
    ''' A selection change can enable or disable the get-values command, which needs exactly one
    ''' area object, and changes AreaObjectsAreSelected.
    ''' </summary>
    Protected Overrides Sub SelectionWasChanged()
        MyBase.SelectionWasChanged()
        GetValuesFromCurrentlySelectedAreaObjectCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, GetValuesFromCurrentlySelectedAreaObjectCommandDelegate)(Function(obj) obj.GetValuesFromCurrentlySelectedAreaObjectCommand))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, Boolean)(Function(obj) obj.AreaObjectsAreSelected))
    End Sub

#End Region

#Region "SetTextBox"
    ''' <summary>
    ''' Handles only the five stiffness properties, passing each its saved shared value and its
    ''' backing field to SetTextBoxDouble. Returns False for a missing text box or any other
    ''' property name, and True otherwise.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, propertyName As String) As Boolean
        If oneTextBox Is Nothing Then Return False
        Dim enclosingType = GetType(AssignAreaEdgeReleasesViewModel)
        Select Case propertyName
            Case cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessInPlaneShear)
                Call SetTextBoxDouble(oneTextBox, propertyName, enclosingType,
                                      cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessInPlaneShear),
                                      SavedSpringStiffnessInPlaneShear, _SpringStiffnessInPlaneShear)

            Case cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessInPlaneDirect)
                Call SetTextBoxDouble(oneTextBox, propertyName, enclosingType,
                                      cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessInPlaneDirect),
                                      SavedSpringStiffnessInPlaneDirect, _SpringStiffnessInPlaneDirect)

            Case cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessOutOfPlaneShear)
                Call SetTextBoxDouble(oneTextBox, propertyName, enclosingType,
                                      cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessOutOfPlaneShear),
                                      SavedSpringStiffnessOutOfPlaneShear, _SpringStiffnessOutOfPlaneShear)

            Case cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessBendingMoment)
                Call SetTextBoxDouble(oneTextBox, propertyName, enclosingType,
                                      cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessBendingMoment),
                                      SavedSpringStiffnessBendingMoment, _SpringStiffnessBendingMoment)

            Case cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessTwistingMoment)
                Call SetTextBoxDouble(oneTextBox, propertyName, enclosingType,
                                      cReflectionHelper.GetPropertyName(Of AssignAreaEdgeReleasesViewModel, cValueDouble)(Function(obj) obj.SpringStiffnessTwistingMoment),
                                      SavedSpringStiffnessTwistingMoment, _SpringStiffnessTwistingMoment)
            Case Else
                Return False
        End Select
        Return True

    End Function

#End Region

#Region "Command Delegates"
    ''' <summary>
    ''' Apply is allowed only while the model is unlocked and at least one area object is selected.
    ''' </summary>
    Public Class AssignCommandDelegate
        Inherits DelegateCommand
        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedAreaObjects > 0
        End Function
    End Class

    ''' <summary>
    ''' Holds an enabled state fixed at construction; it changes only when a new object is built,
    ''' which ClearAllEdgeReleasesCommand does on each read.
    ''' </summary>
    Public Class ClearAllEdgeReleasesCommandDelegate
        Inherits DelegateCommand
        Private _ReleaseIsSelected As Boolean
        Public Sub New(action As Action, releaseIsSelected As Boolean)
            MyBase.New(action)
            _ReleaseIsSelected = releaseIsSelected
        End Sub

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return _ReleaseIsSelected
        End Function
    End Class

    ''' <summary>
    ''' Enabled only when exactly one area object is selected, since its releases are copied edge by
    ''' edge into the slots.
    ''' </summary>
    Public Class GetValuesFromCurrentlySelectedAreaObjectCommandDelegate
        Inherits DelegateCommand
        Public Sub New(action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return SAPData.NumberSelectedAreaObjects = 1
        End Function
    End Class
#End Region

End Class
End Namespace
