' Backs a dialog that assigns local axes to the selected nonlinear link objects in one of three
' ways: a standard rotation angle, an advanced definition built from an axial and a plane
' reference vector, or a reset to the default. Choices live in instance fields bound to the view
' and also in Shared fields that outlive each dialog, so a new instance reopens with the last
' type, angle, plane and vectors used. SaveSharedData writes the Shared copies during Apply, and
' ShowAdvanced writes them after the advanced dialog. Setting LocalAxesType re-raises change
' notifications for every dependent flag, command and summary line. Apply validates the view,
' saves, zeros any joint reference that fails validation, then calls one of three assignment
' callbacks.
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
Public Class AssignLinkLocalAxesViewModel
    Inherits ViewModelBaseAssign

    ''' <summary>
    ''' Apply branches on each of these three values and the radio flags compare against them; a
    ''' value outside 1 to 3 matches no Case, so Apply would assign nothing.
    ''' </summary>
    Public Enum eLocalAxesType
        Standard = 1
        Advanced = 2
        ResetToDefault = 3
    End Enum

    Private _LocalAxesType As eLocalAxesType
    Private _Angle As cValueDouble

    'form keeps these saved to reload the form with the last values used
    Private Shared SavedLocalAxesType As eLocalAxesType = AssignLinkLocalAxesViewModel.eLocalAxesType.Standard
    ''' <summary>
    ''' Written only by SaveSharedData, so an angle typed but never applied is not remembered; both
    ''' the standard and the advanced callbacks receive this value, not _Angle.
    ''' </summary>
    Private Shared SavedAngle As Double = 0.0R
    ''' <summary>
    ''' Replaced only when the advanced dialog returns without being cancelled.
    ''' </summary>
    Private Shared SavedPlane2 As AssignAdvancedLocalAxesViewModel.ePlane2 = AssignAdvancedLocalAxesViewModel.ePlane2.Plane12
    ''' <summary>
    ''' Starts as vectoption 1, which the summary getters render as a coordinate direction in
    ''' coordinate system 1; its joint numbers are 0, which the getters show as txtNone if option 2
    ''' is later chosen.
    ''' </summary>
    Private Shared SavedAxialVector As New CSIMDIForm.SAP2000Form.TYVectorSpecification With {.vectoption = 1, .csys = 1, .dir1 = 3, .dir2 = 0, .Point1 = 0, .Point2 = 0, .vecx = 0.0R, .vecy = 0.0R, .vecz = 1.0R}
    ''' <summary>
    ''' Also starts as vectoption 1; it differs from the axial default only in dir2 and in the vecx
    ''' and vecz components.
    ''' </summary>
    Private Shared SavedPlaneVector As New CSIMDIForm.SAP2000Form.TYVectorSpecification With {.vectoption = 1, .csys = 1, .dir1 = 3, .dir2 = 1, .Point1 = 0, .Point2 = 0, .vecx = 1.0R, .vecy = 0.0R, .vecz = 0.0R}

    ''' <summary>
    ''' Both constructors run the same setup through DoNewActions after the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New
        DoNewActions
    End Sub
    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions
    End Sub
    Private Sub DoNewActions()
        ' Only the type is restored here; the saved angle reaches _Angle through SetTextBox.
        _LocalAxesType = SavedLocalAxesType
        ' The point and coordinate-system arrays are loaded before CreateView because the summary
        ' text getters index SAPData.PointObjects and SAPData.CoordSystem directly.
        GetPointObjects
        CoordSystemsChanged
        CreateView(ViewEnum.AssignLinkLocalAxes, Nothing)
        ' Subscribing keeps SAPData.CoordSystem current while the dialog is open, so
        ' coordinate-system names in the summary lines stay valid.
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
    End Sub

    'properties bound to view
    Public Property LocalAxesType As eLocalAxesType
        Get
            Return _LocalAxesType
        End Get
        Set(value As eLocalAxesType)
            _LocalAxesType = value
            ' Changing the type affects the radio flags, the advanced command and all five summary
            ' lines, so each is announced here.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, eLocalAxesType)(Function(obj) obj.LocalAxesType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeStandardSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeAdvancedSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeResetToDefaultSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeResetToDefaultNotSelected))
            ' Each read of DefineAdvancedCommand builds a new delegate that captures the current
            ' type, so the view must also be told that the property changed to fetch a delegate
            ' whose CanExecute sees the new type.
            DefineAdvancedCommand.RaiseCanExecuteChanged
            OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, AssignLinkLocalAxesViewModel.DefineAdvancedCommandDelegate)(Function(obj) obj.DefineAdvancedCommand))
            'update text fields with 2 lines
            OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, String)(Function(obj) obj.AxialVectTextLine1))
            ' The summary lines are empty unless the type is Advanced, so switching type shows or
            ' clears them.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, String)(Function(obj) obj.AxialVectTextLine2))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, String)(Function(obj) obj.LocalPlaneTextLine))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, String)(Function(obj) obj.PlaneVectTextLine1))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, String)(Function(obj) obj.PlaneVectTextLine2))
        End Set
    End Property
    Public Property Angle As cValueDouble
        Get
            Return _Angle
        End Get
        Set(ByVal value As cValueDouble)
            ' Unlike LocalAxesType, the angle setter notifies only itself, since no other property
            ' depends on it.
            _Angle = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, cValueDouble)(Function(obj) obj.Angle))
        End Set
    End Property

    'properties bound to commands
    Public ReadOnly Property ApplyCommand As AssignCommandDelegate
        Get
            ' A new delegate is built on every read; passing False tells Apply the call did not
            ' come from OK.
            Return New AssignCommandDelegate(Sub() Apply(False))
        End Get
    End Property
    Public ReadOnly Property DefineAdvancedCommand As DefineAdvancedCommandDelegate
        Get
            ' The current type is copied into the delegate here, so its enabled state is fixed
            ' until the property is read again.
            Return New DefineAdvancedCommandDelegate(AddressOf ShowAdvanced, _LocalAxesType)
        End Get
    End Property
    Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
        Get
            Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
        End Get
    End Property

    'properties bound to form objects
    Public ReadOnly Property LocalAxesTypeStandardSelected() As Boolean
        Get
            ' For type values 1 to 3 exactly one of the three Selected flags is true.
            Return _LocalAxesType = eLocalAxesType.Standard
        End Get
    End Property
    Public ReadOnly Property LocalAxesTypeAdvancedSelected() As Boolean
        Get
            Return _LocalAxesType = eLocalAxesType.Advanced
        End Get
    End Property
    Public ReadOnly Property LocalAxesTypeResetToDefaultSelected() As Boolean
        Get
            Return _LocalAxesType = eLocalAxesType.ResetToDefault
        End Get
    End Property
    Public ReadOnly Property LocalAxesTypeResetToDefaultNotSelected() As Boolean
        Get
            ' True for both Standard and Advanced.
            Return _LocalAxesType <> eLocalAxesType.ResetToDefault
        End Get
    End Property
    ''' <summary>
    ''' Example: Advanced with vectoption 2 gives the translated "Axial Reference Vector Type", a
    ''' colon, two spaces and the translated "Two Joints"; a vectoption outside 1 to 3 leaves the
    ''' label, colon and spaces with nothing after them.
    ''' </summary>
    Public ReadOnly Property AxialVectTextLine1() As String
        Get
            Dim sb As New System.Text.StringBuilder
            If _LocalAxesType = eLocalAxesType.Advanced Then
                sb.Append(Me.GetTranslation("Axial Reference Vector Type"))
                sb.Append(":")
                sb.Append(Space(2))
                Select Case SavedAxialVector.vectoption
                    Case 1
                        sb.Append(Me.GetTranslation("Coordinate Direction"))
                    Case 2
                        sb.Append(Me.GetTranslation("Two Joints"))
                    Case 3
                        sb.Append(Me.GetTranslation("User Vectors"))
                End Select
            End If
            Return sb.ToString
        End Get
    End Property
    Public ReadOnly Property AxialVectTextLine2() As String
        Get
            Dim sb As New System.Text.StringBuilder
            If _LocalAxesType = eLocalAxesType.Advanced Then
                ' The second line gives the details for whichever vector option is saved.
                Select Case SavedAxialVector.vectoption
                    Case 1
                        ' csys is used directly as an index into SAPData.CoordSystem, so it must
                        ' fall within the array last loaded by CoordSystemsChanged.
                        sb.Append(SAPData.CoordSystem(SavedAxialVector.csys).csname)
                        sb.Append(Space(1))
                        ' The stored integer direction is converted to the enum so its description
                        ' text can be shown.
                        Dim eCoordDir1 As AssignAdvancedLocalAxesViewModel.eCoordinateDirection = SavedAxialVector.dir1
                        sb.Append(cEnumTypeConverter.GetEnumDescription(eCoordDir1, False))
                    Case 2
                        ' The point list is reloaded before names are read, so a joint deleted
                        ' since the last load shows as txtNone.
                        GetPointObjects
                        sb.Append(Me.GetTranslation("Joint 1 ="))
                        sb.Append(Space(1))
                        Dim strItem As String = txtNone
                        ' Example: Point1 = 0 gives txtNone; Point1 = 6 with NumberPointObjects =
                        ' 5 gives txtNone; an in-range joint that is not alive also gives txtNone.
                        ' AndAlso short-circuits, so the array is never read with an out-of-range
                        ' index.
                        If SavedAxialVector.Point1 > 0 AndAlso SavedAxialVector.Point1 <= SAPData.NumberPointObjects AndAlso SAPData.PointObjects(SavedAxialVector.Point1).alive _
                                Then strItem = SAPData.PointObjects(SavedAxialVector.Point1).Name
                        sb.Append(strItem)
                        sb.Append(Space(5))
                        sb.Append(Me.GetTranslation("Joint 2 ="))
                        sb.Append(Space(1))
                        strItem = txtNone
                        If SavedAxialVector.Point2 > 0 AndAlso SavedAxialVector.Point2 <= SAPData.NumberPointObjects AndAlso SAPData.PointObjects(SavedAxialVector.Point2).alive _
                                Then strItem = SAPData.PointObjects(SavedAxialVector.Point2).Name
                        sb.Append(strItem)
                    Case 3
                        ' The user-vector components are formatted as unitless values, separated
                        ' by three spaces.
                        sb.Append(SAPData.CoordSystem(SavedAxialVector.csys).csname)
                        sb.Append(Space(3))
                        sb.Append("X =")
                        sb.Append(Space(1))
                        sb.Append(cDisplayUnit.GetDisplayValue(SavedAxialVector.vecx, cDisplayUnit.eType.Unitless))
                        sb.Append(Space(3))
                        sb.Append("Y =")
                        sb.Append(Space(1))
                        sb.Append(cDisplayUnit.GetDisplayValue(SavedAxialVector.vecy, cDisplayUnit.eType.Unitless))
                        sb.Append(Space(3))
                        sb.Append("Z =")
                        sb.Append(Space(1))
                        sb.Append(cDisplayUnit.GetDisplayValue(SavedAxialVector.vecz, cDisplayUnit.eType.Unitless))
                End Select
            End If
            Return sb.ToString
        End Get
    End Property
    ''' <summary>
    ''' Shows the saved plane through its enum description, and only in Advanced mode.
    ''' </summary>
    Public ReadOnly Property LocalPlaneTextLine() As String
        Get
            Dim sb As New System.Text.StringBuilder
            If _LocalAxesType = eLocalAxesType.Advanced Then
                sb.Append(Me.GetTranslation("Local Plane ="))
                sb.Append(Space(1))
                sb.Append(cEnumTypeConverter.GetEnumDescription(SavedPlane2, False))
            End If
            Return sb.ToString
        End Get
    End Property
    ''' <summary>
    ''' Mirrors AxialVectTextLine1 for the plane reference vector.
    ''' </summary>
    Public ReadOnly Property PlaneVectTextLine1() As String
        Get
            Dim sb As New System.Text.StringBuilder
            If _LocalAxesType = eLocalAxesType.Advanced Then
                sb.Append(Me.GetTranslation("Plane Reference Vector Type"))
                sb.Append(":")
                sb.Append(Space(2))
                Select Case SavedPlaneVector.vectoption
                    Case 1
                        sb.Append(Me.GetTranslation("Coordinate Direction"))
                    Case 2
                        sb.Append(Me.GetTranslation("Two Joints"))
                    Case 3
                        sb.Append(Me.GetTranslation("User Vectors"))
                End Select
            End If
            Return sb.ToString
        End Get
    End Property
    Public ReadOnly Property PlaneVectTextLine2() As String
        Get
            Dim sb As New System.Text.StringBuilder
            If _LocalAxesType = eLocalAxesType.Advanced Then
                Select Case SavedPlaneVector.vectoption
                    Case 1
                        ' Option 1 for the plane vector shows two directions in the same
                        ' coordinate system: dir1 as primary and dir2 as secondary, separated by
                        ' eight spaces.
                        sb.Append(Me.GetTranslation("Primary"))
                        sb.Append(":")
                        sb.Append(Space(2))
                        sb.Append(SAPData.CoordSystem(SavedPlaneVector.csys).csname)
                        sb.Append(Space(1))
                        Dim eCoordDir1 As AssignAdvancedLocalAxesViewModel.eCoordinateDirection = SavedPlaneVector.dir1
                        sb.Append(cEnumTypeConverter.GetEnumDescription(eCoordDir1, False))
                        sb.Append(Space(8))
                        sb.Append(Me.GetTranslation("Secondary"))
                        sb.Append(":")
                        sb.Append(Space(2))
                        sb.Append(SAPData.CoordSystem(SavedPlaneVector.csys).csname)
                        sb.Append(Space(1))
                        Dim eCoordDir2 As AssignAdvancedLocalAxesViewModel.eCoordinateDirection = SavedPlaneVector.dir2
                        sb.Append(cEnumTypeConverter.GetEnumDescription(eCoordDir2, False))
                    Case 2
                        ' Same reload and joint range and alive checks as the axial line.
                        GetPointObjects
                        sb.Append(Me.GetTranslation("Joint 1 ="))
                        sb.Append(Space(1))
                        Dim strItem As String = txtNone
                        If SavedPlaneVector.Point1 > 0 AndAlso SavedPlaneVector.Point1 <= SAPData.NumberPointObjects AndAlso SAPData.PointObjects(SavedPlaneVector.Point1).alive _
                                Then strItem = SAPData.PointObjects(SavedPlaneVector.Point1).Name
                        sb.Append(strItem)
                        sb.Append(Space(5))
                        sb.Append(Me.GetTranslation("Joint 2 ="))
                        sb.Append(Space(1))
                        strItem = txtNone
                        If SavedPlaneVector.Point2 > 0 AndAlso SavedPlaneVector.Point2 <= SAPData.NumberPointObjects AndAlso SAPData.PointObjects(SavedPlaneVector.Point2).alive _
                                Then strItem = SAPData.PointObjects(SavedPlaneVector.Point2).Name
                        sb.Append(strItem)
                    Case 3
                        ' Same layout as the axial user-vector line, using the plane vector's
                        ' components.
                        sb.Append(SAPData.CoordSystem(SavedPlaneVector.csys).csname)
                        sb.Append(Space(3))
                        sb.Append("X =")
                        sb.Append(Space(1))
                        sb.Append(cDisplayUnit.GetDisplayValue(SavedPlaneVector.vecx, cDisplayUnit.eType.Unitless))
                        sb.Append(Space(3))
                        sb.Append("Y =")
                        sb.Append(Space(1))
                        sb.Append(cDisplayUnit.GetDisplayValue(SavedPlaneVector.vecy, cDisplayUnit.eType.Unitless))
                        sb.Append(Space(3))
                        sb.Append("Z =")
                        sb.Append(Space(1))
                        sb.Append(cDisplayUnit.GetDisplayValue(SavedPlaneVector.vecz, cDisplayUnit.eType.Unitless))
                End Select
            End If
            Return sb.ToString
        End Get
    End Property

    'translatable text
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            ' The key passed with each GetTranslation lookup comes from this value.
            Return "AssignLinkLocalAxes"
        End Get
    End Property
    Public ReadOnly Property txtAssignLinkLocalAxes As String
        Get
            ' These txt properties give the view translated label text through GetTranslation.
            Return Me.GetTranslation("Assign Link Local Axes")
        End Get
    End Property
    Public ReadOnly Property txtSpecifyStandardLocalAxes As String
        Get
            Return Me.GetTranslation("Specify Standard Local Axes")
        End Get
    End Property
    Public ReadOnly Property txtSpecifyAdvancedLocalAxes As String
        Get
            Return Me.GetTranslation("Specify Advanced Local Axes")
        End Get
    End Property
    Public ReadOnly Property txtResetLocalAxestoDefault As String
        Get
            Return Me.GetTranslation("Reset Local Axes to Default  (Global)")
        End Get
    End Property
    Public ReadOnly Property txtRotation As String
        Get
            Return Me.GetTranslation("Rotation")
        End Get
    End Property
    Public ReadOnly Property txtAngle As String
        Get
            Return Me.GetTranslation("Angle")
        End Get
    End Property
    Public ReadOnly Property txtAdvanced As String
        Get
            Return Me.GetTranslation("Advanced")
        End Get
    End Property
    Public ReadOnly Property txtModifyShowAdvancedParameters As String
        Get
            Return Me.GetTranslation("Modify/Show Advanced Parameters...")
        End Get
    End Property

    'help topic
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            ' Both help overrides point at the link local axes topic.
            Return eSAP2000HelpTopic.Link_AssignLinkLocalAxes
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.Link_AssignLinkLocalAxes
        End Get
    End Property

    'private and hidden functions
    Protected Overrides Sub UnitsWereChanged()
        MyBase.OnPropertyChanged(Angle)
    End Sub
    Protected Overrides Function NumberSelectedObjects() As Integer
        ' Tells the base class how many link objects are selected.
        Return SAPData.NumberSelectedNLLinkObjects
    End Function
    ''' <summary>
    ''' Resets only the type and angle; the Shared plane and vectors keep their values, and they
    ''' reappear if Advanced is chosen again.
    ''' </summary>
    Private Sub ResetFormToDefaultValues()
        _LocalAxesType = eLocalAxesType.Standard
        ' Sets Value on the existing cValueDouble rather than assigning a new object to _Angle.
        _Angle.Value = 0.0R
        ' Raises the same notifications as the LocalAxesType setter, plus Angle, because the
        ' setter was bypassed.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, eLocalAxesType)(Function(obj) obj.LocalAxesType))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, cValueDouble)(Function(obj) obj.Angle))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeStandardSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeAdvancedSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeResetToDefaultSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeResetToDefaultNotSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, String)(Function(obj) obj.AxialVectTextLine1))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, String)(Function(obj) obj.AxialVectTextLine2))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, String)(Function(obj) obj.LocalPlaneTextLine))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, String)(Function(obj) obj.PlaneVectTextLine1))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, String)(Function(obj) obj.PlaneVectTextLine2))
        DefineAdvancedCommand.RaiseCanExecuteChanged
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, AssignLinkLocalAxesViewModel.DefineAdvancedCommandDelegate)(Function(obj) obj.DefineAdvancedCommand))
    End Sub
    Private Sub GetPointObjects()
        ' Asks the callback for the current point objects, passing SAPData's count and array by
        ' their fields.
        CallBackDefinitions.GetPointObjects(SAPData.NumberPointObjects, SAPData.PointObjects)
    End Sub
    Private Sub CoordSystemsChanged()
        ' Used both at construction and as the CoordSystemsChanged event handler.
        CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)
    End Sub
    ''' <summary>
    ''' Copies only the type and angle; the plane and vectors are saved in ShowAdvanced.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedLocalAxesType = _LocalAxesType
        SavedAngle = _Angle.Value
    End Sub
    Protected Overrides Sub UpdateApply()
        ' The Apply command's CanExecute depends on the lock state and the selection count, so
        ' this lets the view re-query it.
        ApplyCommand.RaiseCanExecuteChanged
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, AssignLinkLocalAxesViewModel.AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
    End Sub
    Private Sub ShowAdvanced()
        ' The lists are reloaded so the advanced dialog starts from current joints and coordinate
        ' systems.
        GetPointObjects
        CoordSystemsChanged
        ' The dialog gets this view model, the Link target and the saved plane and vectors as its
        ' starting values.
        Dim ALAvm As New AssignAdvancedLocalAxesViewModel(Me, AssignAdvancedLocalAxesViewModel.eAxesFor.Link, SavedPlane2, SavedAxialVector, SavedPlaneVector)
        ' ViewCancelled is read right after construction; when it is true the saved values stay as
        ' they were.
        If ALAvm.ViewCancelled = False Then
            SavedPlane2 = ALAvm.Plane2
            SavedAxialVector = ALAvm.AxialVector.Clone
            SavedPlaneVector = ALAvm.PlaneVector.Clone
        End If
        'update text fields with 2 lines
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, String)(Function(obj) obj.AxialVectTextLine1))
        ' The summary lines are refreshed in both cases.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, String)(Function(obj) obj.AxialVectTextLine2))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, String)(Function(obj) obj.LocalPlaneTextLine))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, String)(Function(obj) obj.PlaneVectTextLine1))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, String)(Function(obj) obj.PlaneVectTextLine2))
    End Sub
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)

        ' Validation runs only when a view exists; a failed check returns before anything is saved
        ' or assigned.
        If _View IsNot Nothing AndAlso ValidateView(_View) = False Then Return

        ' Must come before the Select, because every callback below reads SavedAngle and the Saved
        ' vectors, not the instance fields.
        SaveSharedData

        Select Case _LocalAxesType
            Case eLocalAxesType.Standard
                CallBackDefinitions.AssignNLLinkLocalAxesStandard(SavedAngle)
            Case eLocalAxesType.Advanced
                ' Joint references need checking only when a vector uses option 2, which the
                ' summary lines show as two joints.
                If SavedAxialVector.vectoption = 2 OrElse SavedPlaneVector.vectoption = 2 Then
                    GetPointObjects
                    If SavedAxialVector.vectoption = 2 Then
                        ' Example: if joint 7 was deleted and fails the check, Point1 becomes 0,
                        ' which AxialVectTextLine2 then shows as txtNone and the callback receives
                        ' as 0.
                        If CheckPointObjectIsValid(SavedAxialVector.Point1) = False Then
                            SavedAxialVector.Point1 = 0
                        End If
                        If CheckPointObjectIsValid(SavedAxialVector.Point2) = False Then
                            SavedAxialVector.Point2 = 0
                        End If
                        ' The joint numbers may have changed, so the matching summary line is
                        ' re-raised.
                        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, String)(Function(obj) obj.AxialVectTextLine2))
                    End If
                    If SavedPlaneVector.vectoption = 2 Then
                        If CheckPointObjectIsValid(SavedPlaneVector.Point1) = False Then
                            SavedPlaneVector.Point1 = 0
                        End If
                        If CheckPointObjectIsValid(SavedPlaneVector.Point2) = False Then
                            SavedPlaneVector.Point2 = 0
                        End If
                        ' Same as above for the plane vector line.
                        OnPropertyChanged(cReflectionHelper.GetPropertyName(of AssignLinkLocalAxesViewModel, String)(Function(obj) obj.PlaneVectTextLine2))
                    End If
                End If
                ' The angle, plane and both vectors are sent together; the saved vectors now hold
                ' the checked joint numbers.
                CallBackDefinitions.AssignNLLinkLocalAxesAdvanced(SavedAngle, SavedPlane2, SavedAxialVector, SavedPlaneVector)
            Case eLocalAxesType.ResetToDefault
                ' The reset branch sends no angle or vectors.
                CallBackDefinitions.AssignNLLinkLocalAxesResetToDefault
        End Select

    End Sub
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean

        ' With no text box there is nothing to bind, so the call reports False.
        If oneTextBox Is Nothing Then Return False

        ' Ties the angle text box to the Ang member of the link object structure.
        Dim tyLink = GetType(CSIMDIForm.SAP2000Form.S_NLLINKOBJECTS)

        Select Case propertyName
            Case "Angle"
                ' SetTextBoxDouble receives the saved angle and the _Angle field together with the
                ' Ang member name.
                Me.SetTextBoxDouble(oneTextBox, propertyName, tyLink, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.S_NLLINKOBJECTS, Double)(Function(obj) obj.Ang), SavedAngle, _Angle)

            Case Else
                ' Only "Angle" is handled; any other property name returns False so the caller can
                ' handle it.
                Return False
        End Select

        Return True

    End Function

    'ICommand classes
    Public Class AssignCommandDelegate
        Inherits ZENLELIX.Core.UI.ViewModelBase.DelegateCommand
        ''' <summary>
        ''' Enables Apply only while the model is unlocked and at least one link object is selected.
        ''' </summary>
        Public Sub New(ByVal action As System.Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedNLLinkObjects > 0
        End Function
    End Class
    Public Class DefineAdvancedCommandDelegate
        Inherits ZENLELIX.Core.UI.ViewModelBase.DelegateCommand
        ''' <summary>
        ''' A snapshot taken at construction; later changes to the view model's type do not reach
        ''' this instance.
        ''' </summary>
        Private m_LocalAxesType As eLocalAxesType
        Public Sub New(ByVal action As System.Action, ByVal localAxesType As eLocalAxesType)
            MyBase.New(action)
            m_LocalAxesType = localAxesType
        End Sub
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' Enabled only while the model is unlocked and the type captured at construction was
            ' Advanced.
            Return ModelIsUnlockedShared AndAlso m_LocalAxesType = eLocalAxesType.Advanced
        End Function
    End Class

End Class
End Namespace
