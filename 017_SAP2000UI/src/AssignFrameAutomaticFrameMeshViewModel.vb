' Backs the dialog that assigns automatic meshing settings to the selected frame objects: mesh on
' or off, meshing at intermediate joints and at intersections, and an optional minimum segment
' count and maximum segment length. Settings persist across dialog instances through Shared
' fields. Each new instance copies them in, and SaveSharedData copies them back before Apply
' passes the values to CallBackDefinitions.AssignFrameAutomaticFrameMesh. Setters raise change
' notifications for themselves and for the read-only flags derived from them, so bound controls
' stay in step. Apply runs through ApplyCommand, whose AssignCommandDelegate enables it only while
' the model is unlocked and at least one frame object is selected.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
Public Class AssignFrameAutomaticFrameMeshViewModel
    Inherits ViewModelBaseAssign

#Region "Enums"
    ''' <summary>
    ''' Values start at 1, not 0. Apply only tests for equality with Auto, so any value other than
    ''' Auto reaches the callback as meshing off.
    ''' </summary>
    Public Enum eMeshOption
        None = 1
        Auto = 2
    End Enum

#End Region    'Enums

#Region "Private Variables"

    ''' <summary>
    ''' Per-instance working copies edited by the dialog. The Shared fields below hold the last
    ''' applied values and seed each new instance.
    ''' </summary>
    Private _MeshOption As AssignFrameAutomaticFrameMeshViewModel.eMeshOption
    Private _IsAtIntermediateJoints As Boolean
    Private _IsAtIntersections As Boolean
    Private _IsMinimumNumberSegments As Boolean
    Private _IsMaximumSegmentLength As Boolean
    Private _MinimumNumberSegments As ViewModelBase.cValueInteger
    Private _MaximumSegmentLength As ViewModelBase.cValueDouble

    ''' <summary>
    ''' Shared values live for the whole process and are shared by every instance. The starting
    ''' defaults are Auto, mesh at intermediate joints on, intersections off, both limits unchecked,
    ''' and a minimum count of 2.
    ''' </summary>
    Private Shared SavedMeshOption As AssignFrameAutomaticFrameMeshViewModel.eMeshOption = AssignFrameAutomaticFrameMeshViewModel.eMeshOption.Auto
    Private Shared SavedIsAtIntermediateJoints As Boolean = True
    Private Shared SavedIsAtIntersections As Boolean = False
    Private Shared SavedIsMinimumNumberSegments As Boolean = False
    Private Shared SavedIsMaximumSegmentLength As Boolean = False
    Private Shared SavedMinimumNumberSegments As Integer = 2
    ''' <summary>
    ''' Has no initializer because its default depends on the model's database unit system, so the
    ''' shared constructor assigns it.
    ''' </summary>
    Private Shared SavedMaximumSegmentLength As Double

#End Region    'Private Variables

#Region "Public Constructors"

    ''' <summary>
    ''' Runs once, before the class is first used. It reads the database unit system at that moment,
    ''' and the default length is 2 centimetres for metric or 6 feet otherwise. Each is multiplied
    ''' by LengthFactorUnitToDB so the stored value is in database length units.
    ''' </summary>
    Shared Sub New()
        If CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric() Then
            SavedMaximumSegmentLength = 2 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Centimeters)
        Else
            SavedMaximumSegmentLength = 6 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Feet)
        End If
    End Sub

    ''' <summary>
    ''' Both public constructors call DoNewActions after the base constructor, so initialization is
    ''' the same whichever one is used.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As ZENLELIX.Core.UI.eViewAction)
        MyBase.New(viewAction)
        Me.DoNewActions()
    End Sub

    ''' <summary>
    ''' Copies the five Shared option fields into the instance fields before CreateView runs, so the
    ''' view is built over the previously saved state. The two value objects are not touched here.
    ''' </summary>
    Private Sub DoNewActions()
        ' Initialize local objects from Save Shared Data
        _MeshOption = SavedMeshOption
        _IsAtIntermediateJoints = SavedIsAtIntermediateJoints
        _IsAtIntersections = SavedIsAtIntersections
        _IsMinimumNumberSegments = SavedIsMinimumNumberSegments
        _IsMaximumSegmentLength = SavedIsMaximumSegmentLength

        CreateView(ViewEnum.AssignFrameAutomaticFrameMesh, Nothing)

    End Sub

#End Region    'Public Constructors

#Region "Public Properties"

    ''' <summary>
    ''' Also notifies MeshOptionNoneSelected and MeshOptionAutoSelected. Those properties are
    ''' computed from _MeshOption and raise no notifications of their own, so without these calls
    ''' bound controls would keep showing the old choice.
    ''' </summary>
    Public Property MeshOption() As eMeshOption
        Get
            Return _MeshOption
        End Get
        Set(ByVal value As eMeshOption)
            _MeshOption = value
            ' Report the property changed for bindings
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.MeshOption))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.MeshOptionNoneSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.MeshOptionAutoSelected))
        End Set
    End Property

    Public Property IsAtIntermediateJoints() As Boolean
        Get
            Return _IsAtIntermediateJoints
        End Get
        Set(ByVal value As Boolean)
            _IsAtIntermediateJoints = value
            ' Report the property changed for bindings
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.IsAtIntermediateJoints))
        End Set
    End Property

    Public Property IsAtIntersections() As Boolean
        Get
            Return _IsAtIntersections
        End Get
        Set(ByVal value As Boolean)
            _IsAtIntersections = value
            ' Report the property changed for bindings
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.IsAtIntersections))
        End Set
    End Property

    ''' <summary>
    ''' Also notifies IsNotMinimumNumberSegments, the computed inverse of this flag, for the same
    ''' reason as the MeshOption setter.
    ''' </summary>
    Public Property IsMinimumNumberSegments() As Boolean
        Get
            Return _IsMinimumNumberSegments
        End Get
        Set(ByVal value As Boolean)
            _IsMinimumNumberSegments = value
            ' Report the property changed for bindings
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.IsMinimumNumberSegments))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.IsNotMinimumNumberSegments))
        End Set
    End Property

    ''' <summary>
    ''' Also notifies the computed IsNotMaximumSegmentLength, so bindings on either form of the flag
    ''' refresh together.
    ''' </summary>
    Public Property IsMaximumSegmentLength() As Boolean
        Get
            Return _IsMaximumSegmentLength
        End Get
        Set(ByVal value As Boolean)
            _IsMaximumSegmentLength = value
            ' Report the property changed for bindings
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.IsMaximumSegmentLength))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.IsNotMaximumSegmentLength))
        End Set
    End Property

    Public Property MinimumNumberSegments() As ViewModelBase.cValueInteger
        Get
            Return _MinimumNumberSegments
        End Get
        Set(ByVal value As ViewModelBase.cValueInteger)
            _MinimumNumberSegments = value
            ' Report the property changed for bindings
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.MinimumNumberSegments))
        End Set
    End Property

    Public Property MaximumSegmentLength() As ViewModelBase.cValueDouble
        Get
            Return _MaximumSegmentLength
        End Get
        Set(ByVal value As ViewModelBase.cValueDouble)
            _MaximumSegmentLength = value
            ' Report the property changed for bindings
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.MaximumSegmentLength))
        End Set
    End Property

    ' Command properties
    Public ReadOnly Property ApplyCommand() As AssignCommandDelegate
        Get
            ' A new delegate is built on every read of the property. Its action calls Apply with
            ' fromOK left False.
            Return New AssignCommandDelegate(
                Sub()
                    Apply()
                End Sub)
        End Get
    End Property

    Public ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
        Get
            ' Binds the reset button to ResetFormToDefaultValues.
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

    'Some properties simply return a value based on another property
    Public ReadOnly Property MeshOptionNoneSelected() As Boolean
        Get
            ' Together with MeshOptionAutoSelected, this exposes the enum as one Boolean per
            ' option. Both are False only when _MeshOption holds a value outside the enum.
            Return _MeshOption = eMeshOption.None
        End Get
    End Property

    Public ReadOnly Property MeshOptionAutoSelected() As Boolean
        Get
            Return _MeshOption = eMeshOption.Auto
        End Get
    End Property

    Public ReadOnly Property IsNotMinimumNumberSegments() As Boolean
        Get
            ' Inverse of the checkbox flag. It is refreshed only through the
            ' IsMinimumNumberSegments setter and ResetFormToDefaultValues, so writing the backing
            ' field directly elsewhere would leave it stale in the view.
            Return Not (_IsMinimumNumberSegments)
        End Get
    End Property

    Public ReadOnly Property IsNotMaximumSegmentLength() As Boolean
        Get
            Return Not (_IsMaximumSegmentLength)
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "AssignAutomaticFrameMesh"
        End Get
    End Property

    Public ReadOnly Property txtAssignAutomaticFrameMesh() As String
        Get
            ' Each txt property returns its English caption passed through GetTranslation, so
            ' changing a caption string changes what GetTranslation receives.
            Return GetTranslation("Assign Automatic Frame Mesh")
        End Get
    End Property

    Public ReadOnly Property txtMeshOptions() As String
        Get
            Return GetTranslation("Mesh Options")
        End Get
    End Property

    Public ReadOnly Property txtNoAutoMeshing() As String
        Get
            Return GetTranslation("No Auto Meshing")
        End Get
    End Property

    Public ReadOnly Property txtAutoMeshFrameObjects() As String
        Get
            Return GetTranslation("Auto Mesh Frame Objects")
        End Get
    End Property

    Public ReadOnly Property txtAutoMeshingParameters() As String
        Get
            Return GetTranslation("Auto Meshing Parameters")
        End Get
    End Property

    Public ReadOnly Property txtMeshatIntermediateJoints() As String
        Get
            Return GetTranslation("Mesh at Intermediate Joints")
        End Get
    End Property

    Public ReadOnly Property txtMeshatIntersectionswithOtherFramesAreaEdgesandSolidEdges() As String
        Get
            Return GetTranslation("Mesh at Intersections with Other Frames, Area Edges and Solid Edges")
        End Get
    End Property

    Public ReadOnly Property txtMinimumNumberofSegments() As String
        Get
            Return GetTranslation("Minimum Number of Segments")
        End Get
    End Property

    Public ReadOnly Property txtMaximumSegmentLength() As String
        Get
            Return GetTranslation("Maximum Segment Length")
        End Get
    End Property

    'For direct help access (F1)
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.AssignFrameAutomaticMesh
        End Get
    End Property

    'For direct help access (F1)
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.AssignFrameAutomaticMesh
        End Get
    End Property

#End Region    'Public Properties

#Region "Public Subs"

    ''' <summary>
    ''' Re-raises change notifications for the two value objects when display units change, so bound
    ''' text boxes re-read them.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
        'Any specific data values here that use units must have sub calls here to update them
        OnPropertyChanged(MinimumNumberSegments)
        OnPropertyChanged(MaximumSegmentLength)
    End Sub

    Protected Overrides Function NumberSelectedObjects() As Integer
        ' The base class uses this count of selected frame objects.
        Return SAPData.NumberSelectedFrameObjects
    End Function

#End Region    'Public Subs

#Region "Private Subs"

    ''' <summary>
    ''' Restores the same defaults used by the Shared field initializers and the shared constructor,
    ''' but only on this instance. The Shared values stay unchanged until SaveSharedData runs. The
    ''' default length is recomputed from the database unit system in effect at reset time.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        _MeshOption = eMeshOption.Auto
        _IsAtIntermediateJoints = True
        _IsAtIntersections = False
        _IsMinimumNumberSegments = False
        _IsMaximumSegmentLength = False
        ' Assumes _MinimumNumberSegments and _MaximumSegmentLength already hold objects, because
        ' only their Value is written here.
        _MinimumNumberSegments.Value = 2

        If CType(xApplication.ObjectModel, cModel).DatabaseUnitsAreMetric() Then
            _MaximumSegmentLength.Value = 2 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Centimeters)
        Else
            _MaximumSegmentLength.Value = 6 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Feet)
        End If
        ' Report the property changed for bindings
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.MeshOption))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.MeshOptionNoneSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.MeshOptionAutoSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.IsAtIntermediateJoints))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.IsAtIntersections))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.IsMinimumNumberSegments))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.IsNotMinimumNumberSegments))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.IsMaximumSegmentLength))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.IsNotMaximumSegmentLength))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.MinimumNumberSegments))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.MaximumSegmentLength))
    End Sub

    ''' <summary>
    ''' Called from Apply before the callback, so the next dialog opens with the values just applied
    ''' even if the callback changes nothing.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedMeshOption = _MeshOption
        SavedIsAtIntermediateJoints = _IsAtIntermediateJoints
        SavedIsAtIntersections = _IsAtIntersections
        SavedIsMinimumNumberSegments = _IsMinimumNumberSegments
        SavedIsMaximumSegmentLength = _IsMaximumSegmentLength
        SavedMinimumNumberSegments = _MinimumNumberSegments.Value
        SavedMaximumSegmentLength = _MaximumSegmentLength.Value
    End Sub

    Protected Overrides Sub UpdateApply()
        ' Raises CanExecuteChanged and then announces that ApplyCommand changed, so bindings fetch
        ' a delegate whose CanExecute reflects the current lock and selection state.
        ApplyCommand.RaiseCanExecuteChanged()
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameAutomaticFrameMeshViewModel) obj.ApplyCommand))
    End Sub

    ''' <summary>
    ''' Validation runs only when a view exists. With _View set to Nothing, the data is saved and
    ''' applied without validation.
    ''' </summary>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        'Any data validation is done here before calling the Callback
        If _View Is Nothing OrElse ValidateView(_View) Then

            ' First we save the data so we can popoff the form now.
            SaveSharedData()
            ' The arguments are read back from the Shared fields just saved, not from the instance
            ' fields, so the callback gets exactly what was persisted.
            Dim selectedMeshOption As eMeshOption = SavedMeshOption
            Dim bIntermediateJoints As Boolean = SavedIsAtIntermediateJoints
            Dim bIntersections As Boolean = SavedIsAtIntersections
            ' An unchecked limit is sent as 0 whatever value is stored. For example, a minimum
            ' count of 4 with IsMinimumNumberSegments False is passed as 0, and the stored 4 is
            ' kept for the next dialog.
            Dim iMinimumNumberSegments As Integer = 0
            If SavedIsMinimumNumberSegments Then iMinimumNumberSegments = SavedMinimumNumberSegments
            Dim nMaximumSegmentLength As Double = 0.0R
            If SavedIsMaximumSegmentLength Then nMaximumSegmentLength = SavedMaximumSegmentLength
            ' Always 0 here and passed as the final callback argument.
            Dim bOverwrites As Double = 0.0R

            ' The mesh option is reduced to a Boolean: True for Auto and False for None.
            CallBackDefinitions.AssignFrameAutomaticFrameMesh(selectedMeshOption = AssignFrameAutomaticFrameMeshViewModel.eMeshOption.Auto, bIntermediateJoints, bIntersections, iMinimumNumberSegments, nMaximumSegmentLength, bOverwrites)
       End If
   End Sub

   ''' <summary>
   ''' Returns False when the text box is Nothing or the property name is not one of the two numeric
   ''' fields, and True once a recognised field has been handed to the matching helper.
   ''' </summary>
   Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
        If oneTextBox Is Nothing Then Return False
        ' The member names of this type, taken through GetPropertyName, are passed alongside the
        ' text box to SetTextBoxInteger and SetTextBoxDouble.
        Dim oneType As Type = GetType(CSIMDIForm.SAP2000Form.S_LINEOBJECTS)

        Select Case propertyName
            Case "MinimumNumberSegments"
                Dim propName As String = cReflectionHelper.GetPropertyName(Function(obj As CSIMDIForm.SAP2000Form.S_LINEOBJECTS) obj.automeshn)
                ' The Shared saved value and the instance value object are both passed with the
                ' property and member names.
                SetTextBoxInteger(oneTextBox, propertyName, oneType, propName, SavedMinimumNumberSegments, _MinimumNumberSegments)

            Case "MaximumSegmentLength"
                Dim propName As String = cReflectionHelper.GetPropertyName(Function(obj As CSIMDIForm.SAP2000Form.S_LINEOBJECTS) obj.AutoMeshMaxLength)
                SetTextBoxDouble(oneTextBox, propertyName, oneType, propName, SavedMaximumSegmentLength, _MaximumSegmentLength)

            Case Else
                Return False
        End Select
        Return True
    End Function

#End Region    'Private Subs

#Region "Public Classes"

    Public Class AssignCommandDelegate
        Inherits ViewModelBase.DelegateCommand

        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub

        ''' <summary>
        ''' Apply is enabled only while the model is unlocked and at least one frame object is
        ''' selected. Both conditions are read from shared state, not from the view model instance.
        ''' </summary>
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedFrameObjects > 0
        End Function
    End Class

#End Region    'Public Classes

End Class
End Namespace
