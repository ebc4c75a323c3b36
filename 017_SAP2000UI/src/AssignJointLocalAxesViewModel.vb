' Drives the dialog that assigns local axes to the selected joints, in one of three modes:
' standard rotations, advanced vector-based axes, or reset to default. The mode, the three
' rotations and the advanced settings are copied into Shared fields, so the next instance starts
' from what was last applied. Advanced settings are edited in a separate
' AssignAdvancedLocalAxesViewModel opened by ShowAdvanced; the results go back into the Shared
' fields, and five text lines summarize them. Apply validates the view, saves the shared data and
' then calls exactly one of three callbacks, based on the mode.
Imports System.ComponentModel
Imports System.Text
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports CSIMDIForm.SAP2000Form
Imports SAPSharedStructures
Imports ZENLELIX.Core.UI.ViewModelBase

Namespace SAP2000UI
''' <summary>
''' Bindable state for the joint local axes dialog. The instance fields hold what the user is
''' editing now. The Shared fields hold what was last saved and are what Apply actually sends, so
''' SaveSharedData must run before any callback.
''' </summary>
Public Class AssignJointLocalAxesViewModel
  Inherits ViewModelBaseAssign

  ''' <summary>
  ''' The current mode for this instance. Every Selected flag, every text line and the advanced
  ''' command's CanExecute are derived from it.
  ''' </summary>
  Private _LocalAxesType As eLocalAxesType
  ''' <summary>
  ''' The rotation fields are cValueDouble wrappers, read and written through .Value. SetTextBox
  ''' hands them to SetTextBoxDouble together with the matching saved double.
  ''' </summary>
  Private _RotationAboutX As cValueDouble
  Private _RotationAboutY As cValueDouble
  Private _RotationAboutZ As cValueDouble

  ' Shared variables (saved from one use to the next)
  Private Shared SavedLocalAxesType As eLocalAxesType = eLocalAxesType.Standard
  ''' <summary>
  ''' The saved rotations are plain doubles. They are written only by SaveSharedData, and Apply
  ''' passes these (not the instance fields) to the callbacks.
  ''' </summary>
  Private Shared SavedRotationAboutX As Double = 0.0
  Private Shared SavedRotationAboutY As Double = 0.0
  Private Shared SavedRotationAboutZ As Double = 0.0

  ''' <summary>
  ''' Advanced settings shared across instances. They change only when the advanced dialog is not
  ''' cancelled, or when Apply clears invalid point indices.
  ''' </summary>
  Private Shared SavedPlane2 As AssignAdvancedLocalAxesViewModel.ePlane2
  Private Shared SavedAxialVector As TYVectorSpecification
  Private Shared SavedPlaneVector As TYVectorSpecification

  '============================================================================================
  ' Shared Constructor
  Shared Sub New()
    ' The defaults run once per type. The axial vector uses option 1 (shown as Coordinate
    ' Direction) in coordinate system index 1 along Axis.Z, with components (0, 0, 1). The plane
    ' vector uses option 1 with primary X and secondary Y, with components (1, 0, 0).
    SavedPlane2 = AssignAdvancedLocalAxesViewModel.ePlane2.Plane31
    ' The fields are assigned one by one here, so every member a text line or callback reads has a
    ' defined starting value.
    SavedAxialVector.vectoption = 1
    SavedAxialVector.csys = 1
    SavedAxialVector.dir1 = CSIMDIForm.SAP2000Form.Axis.Z
    SavedAxialVector.dir2 = 0
    SavedAxialVector.Point1 = 0
    SavedAxialVector.Point2 = 0
    SavedAxialVector.vecx = 0.0
    SavedAxialVector.vecy = 0.0
    SavedAxialVector.vecz = 1.0

    ' Plane vector defaults. Its dir2 is set to Axis.Y because PlaneVectTextLine2 shows a
    ' secondary direction for option 1, whereas the axial vector leaves dir2 at 0.
    SavedPlaneVector.vectoption = 1
    SavedPlaneVector.csys = 1
    SavedPlaneVector.dir1 = CSIMDIForm.SAP2000Form.Axis.X
    SavedPlaneVector.dir2 = CSIMDIForm.SAP2000Form.Axis.Y
    SavedPlaneVector.Point1 = 0
    SavedPlaneVector.Point2 = 0
    SavedPlaneVector.vecx = 1.0
    SavedPlaneVector.vecy = 0.0
    SavedPlaneVector.vecz = 0.0
  End Sub

  '============================================================================================
  ' Constructor (of class AssignJointLocalAxesViewModel)
  Sub New()
    ' Both constructors share the same setup through DoNewActions, differing only in the
    ' base-class call.
    MyBase.new()
    Call DoNewActions()
  End Sub

  '============================================================================================
  ' Constructor (of class AssignJointLocalAxesViewModel)
  Sub New(ByVal viewAction As eViewAction)
    MyBase.new(viewAction)
    Call DoNewActions()
  End Sub

  '============================================================================================
  ' Sub to do the new actions for the Constructor
  Private Sub DoNewActions()
    ' Only the mode is restored here. The rotation values are restored later, when SetTextBox
    ' binds each text box with its saved double.
    _LocalAxesType = SavedLocalAxesType
    ' The point and coordinate-system lists are fetched before CreateView, so the shared SAPData
    ' lists are filled when the view is built.
    Call GetPointObjects()                                  ' Initialize global data
    Call CoordSystemsChanged()                              ' Initialize global data
    Call CreateView(ViewEnum.AssignJointLocalAxes)          ' Create or update the view
    ' Subscribing keeps SAPData.CoordSystem current while the dialog is open. The text lines index
    ' it by csys.
    AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
  End Sub

  '============================================================================================
  Overloads Property LocalAxesType() As eLocalAxesType
    Get
      Return _LocalAxesType
    End Get
    Set(ByVal value As eLocalAxesType)
      ' The setter writes the backing field and then raises a change for everything derived from
      ' the mode. That covers the four radio-button flags, the advanced command and the five
      ' summary lines, which are empty unless the mode is Advanced.
      _LocalAxesType = value
      OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.LocalAxesType))
      OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.LocalAxesTypeStandardSelected))
      OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.LocalAxesTypeAdvancedSelected))
      OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.LocalAxesTypeResetToDefaultSelected))
      OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.LocalAxesTypeResetToDefaultNotSelected))
      ' DefineAdvancedCommand builds a new delegate on every read, capturing the mode at that
      ' moment. The property-changed notification that follows makes bindings fetch a delegate
      ' carrying the new mode.
      DefineAdvancedCommand.RaiseCanExecuteChanged()
      OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.DefineAdvancedCommand))
      OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.AxialVectTextLine1))
      OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.AxialVectTextLine2))
      OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.LocalPlaneTextLine))
      OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.PlaneVectTextLine1))
      OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.PlaneVectTextLine2))
    End Set
  End Property

  '============================================================================================
  Property RotationAboutX() As cValueDouble
    Get
      Return _RotationAboutX
    End Get
    Set(ByVal value As cValueDouble)
      _RotationAboutX = value
      OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.RotationAboutX))
    End Set
  End Property

  '============================================================================================
  Property RotationAboutY() As cValueDouble
    Get
      Return _RotationAboutY
    End Get
    Set(ByVal value As cValueDouble)
      _RotationAboutY = value
      OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.RotationAboutY))
    End Set
  End Property

  '============================================================================================
  Property RotationAboutZ() As cValueDouble
    Get
      Return _RotationAboutZ
    End Get
    Set(ByVal value As cValueDouble)
      _RotationAboutZ = value
      OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.RotationAboutZ))
    End Set
  End Property

  '============================================================================================
  ReadOnly Property ApplyCommand() As AssignCommandDelegate
    Get
      ' A new AssignCommandDelegate is built on each read. Its CanExecute depends only on the
      ' model lock and the selected-point count, not on this instance's fields.
      Return New AssignCommandDelegate(Sub() Apply())
    End Get
  End Property

  '============================================================================================
  ReadOnly Property DefineAdvancedCommand() As DefineAdvancedCommandDelegate
    Get
      ' The mode is passed by value at construction, so each returned delegate judges CanExecute
      ' against the mode current when the property was read.
      Return New DefineAdvancedCommandDelegate(AddressOf ShowAdvanced, _LocalAxesType)
    End Get
  End Property

  '============================================================================================
  ReadOnly Property ResetFormToDefaultValuesCommand() As DelegateCommand
    Get
      ' Reset does not touch the Shared advanced settings; it only resets the mode and the
      ' rotations.
      Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
    End Get
  End Property

  '============================================================================================
  ' This property makes it easier to determine which radio button is selected
  ReadOnly Property LocalAxesTypeStandardSelected() As Boolean
    Get
      ' The four flags below are pure comparisons against _LocalAxesType. Anything that changes
      ' the mode must raise their change notifications, as the LocalAxesType setter and
      ' ResetFormToDefaultValues do.
      Return _LocalAxesType = eLocalAxesType.Standard
    End Get
  End Property

  '============================================================================================
  ' This property makes it easier to determine which radio button is selected
  ReadOnly Property LocalAxesTypeAdvancedSelected() As Boolean
    Get
      Return _LocalAxesType = eLocalAxesType.Advanced
    End Get
  End Property

  '============================================================================================
  ' This property makes it easier to determine which radio button is selected
  ReadOnly Property LocalAxesTypeResetToDefaultSelected() As Boolean
    Get
      Return _LocalAxesType = eLocalAxesType.ResetToDefault
    End Get
  End Property

  '============================================================================================
  ' This property makes it easier to determine which radio button is selected
  ReadOnly Property LocalAxesTypeResetToDefaultNotSelected() As Boolean
    Get
      ' The negation of LocalAxesTypeResetToDefaultSelected: it is True for both Standard and
      ' Advanced.
      Return _LocalAxesType <> eLocalAxesType.ResetToDefault
    End Get
  End Property

  '============================================================================================
  ReadOnly Property AxialVectTextLine1() As String
    Get
      ' Builds a label plus the vector type name. With the default vectoption 1 this gives the
      ' translated "Axial Reference Vector Type" followed by a colon, two spaces and "Coordinate
      ' Direction". Outside Advanced mode it returns an empty string.
      Dim builder = New StringBuilder()
      If _LocalAxesType = eLocalAxesType.Advanced Then
        builder.Append(GetTranslation("Axial Reference Vector Type"))
        builder.Append(":")
        builder.Append(Space(2))
        ' A vectoption other than 1, 2 or 3 appends nothing after the label, so the line ends with
        ' the colon and two spaces.
        Select Case SavedAxialVector.vectoption
          Case 1
            builder.Append(GetTranslation("Coordinate Direction"))
          Case 2
            builder.Append(GetTranslation("Two Joints"))
          Case 3
            builder.Append(GetTranslation("User Vectors"))
        End Select
      End If

      Return builder.ToString()
    End Get
  End Property

  '============================================================================================
  ReadOnly Property AxialVectTextLine2() As String
    Get
      ' The second summary line depends on the vector option. Option 1 gives the coordinate system
      ' name and the direction. Option 2 gives both joint names. Option 3 gives the X, Y and Z
      ' components in display length units.
      Dim builder = New StringBuilder()
      If _LocalAxesType = eLocalAxesType.Advanced Then
        Select Case SavedAxialVector.vectoption
          Case 1
            ' csys is used directly as an index into SAPData.CoordSystem, which
            ' CoordSystemsChanged keeps filled.
            builder.Append(SAPData.CoordSystem(SavedAxialVector.csys).csname)
            builder.Append(Space(1))
            ' dir1 is stored as a number and cast to eCoordinateDirection, so its enum description
            ' can be shown.
            Dim dir1 As AssignAdvancedLocalAxesViewModel.eCoordinateDirection = CType(SavedAxialVector.dir1, AssignAdvancedLocalAxesViewModel.eCoordinateDirection)
            builder.Append(cEnumTypeConverter.GetEnumDescription(dir1))
          Case 2
            ' The point list is refetched on every read, so names reflect joints added or deleted
            ' since the dialog opened.
            Call GetPointObjects()
            builder.Append(GetTranslation("Joint 1 ="))
            builder.Append(Space(1))
            Dim thisName As String = txtNone
            ' An index shows a name only if it is between 1 and NumberPointObjects and that point
            ' is alive; otherwise txtNone is shown. For example, Point1 = 0, or Point1 = 5 with
            ' only 3 points, both show txtNone.
            If (SavedAxialVector.Point1 > 0) And (SavedAxialVector.Point1 <= SAPData.NumberPointObjects) Then
              If SAPData.PointObjects(SavedAxialVector.Point1).alive Then
                thisName = SAPData.PointObjects(SavedAxialVector.Point1).Name
              End If
            End If
            builder.Append(thisName)
            builder.Append(Space(5))
            builder.Append(GetTranslation("Joint 2 ="))
            builder.Append(Space(1))
            thisName = txtNone
            If (SavedAxialVector.Point2 > 0) And (SavedAxialVector.Point2 <= SAPData.NumberPointObjects) Then
              If SAPData.PointObjects(SavedAxialVector.Point2).alive Then
                thisName = SAPData.PointObjects(SavedAxialVector.Point2).Name
              End If
            End If
            builder.Append(thisName)
          Case 3
            ' The components are formatted as lengths through cDisplayUnit, so they follow the
            ' current display units.
            builder.Append(SAPData.CoordSystem(SavedAxialVector.csys).csname)
            builder.Append(Space(3))
            builder.Append("X =")
            builder.Append(Space(1))
            builder.Append(cDisplayUnit.GetDisplayValue(SavedAxialVector.vecx, cDisplayUnit.eType.Length))
            builder.Append(Space(3))
            builder.Append("Y =")
            builder.Append(Space(1))
            builder.Append(cDisplayUnit.GetDisplayValue(SavedAxialVector.vecy, cDisplayUnit.eType.Length))
            builder.Append(Space(3))
            builder.Append("Z =")
            builder.Append(Space(1))
            builder.Append(cDisplayUnit.GetDisplayValue(SavedAxialVector.vecz, cDisplayUnit.eType.Length))
        End Select
      End If

      Return builder.ToString()
    End Get
  End Property

  '============================================================================================
  ReadOnly Property LocalPlaneTextLine() As String
    Get
      Dim builder = New StringBuilder()
      If _LocalAxesType = eLocalAxesType.Advanced Then
        builder.Append(GetTranslation("Local Plane ="))
        builder.Append(Space(1))
        ' SavedPlane2 is shown by its enum description. With the shared default Plane31, that is
        ' whatever description Plane31 carries.
        builder.Append(cEnumTypeConverter.GetEnumDescription(SavedPlane2))
      End If
      Return builder.ToString()
    End Get
  End Property

  '============================================================================================
  ReadOnly Property PlaneVectTextLine1() As String
    Get
      Dim builder = New StringBuilder()
      If _LocalAxesType = eLocalAxesType.Advanced Then
        builder.Append(GetTranslation("Plane Reference Vector Type"))
        builder.Append(":")
        builder.Append(Space(2))
        ' Same label logic as AxialVectTextLine1, applied to the plane vector's option.
        Select Case SavedPlaneVector.vectoption
          Case 1
            builder.Append(GetTranslation("Coordinate Direction"))
          Case 2
            builder.Append(GetTranslation("Two Joints"))
          Case 3
            builder.Append(GetTranslation("User Vectors"))
        End Select
      End If

      Return builder.ToString()
    End Get
  End Property

  '============================================================================================
  ReadOnly Property PlaneVectTextLine2() As String
    Get
      Dim builder = New StringBuilder()
      If _LocalAxesType = eLocalAxesType.Advanced Then
        ' For option 1 the plane vector shows two directions, primary from dir1 and secondary from
        ' dir2, both in the same coordinate system with eight spaces between them. Options 2 and 3
        ' follow the axial vector's layout.
        Select Case SavedPlaneVector.vectoption
          Case 1
            builder.Append(GetTranslation("Primary"))
            builder.Append(":")
            builder.Append(Space(2))
            builder.Append(SAPData.CoordSystem(SavedPlaneVector.csys).csname)
            builder.Append(Space(1))
            Dim dir1 As AssignAdvancedLocalAxesViewModel.eCoordinateDirection = CType(SavedPlaneVector.dir1, AssignAdvancedLocalAxesViewModel.eCoordinateDirection)
            builder.Append(cEnumTypeConverter.GetEnumDescription(dir1))
            builder.Append(Space(8))
            builder.Append(GetTranslation("Secondary"))
            builder.Append(":")
            builder.Append(Space(2))
            builder.Append(SAPData.CoordSystem(SavedPlaneVector.csys).csname)
            builder.Append(Space(1))
            Dim dir2 As AssignAdvancedLocalAxesViewModel.eCoordinateDirection = CType(SavedPlaneVector.dir2, AssignAdvancedLocalAxesViewModel.eCoordinateDirection)
            builder.Append(cEnumTypeConverter.GetEnumDescription(dir2))
          Case 2
            Call GetPointObjects()
            builder.Append(GetTranslation("Joint 1 ="))
            builder.Append(Space(1))
            Dim thisName As String = txtNone
            ' The same bounds and alive test as for the axial vector: out-of-range, zero or
            ' deleted points show txtNone.
            If (SavedPlaneVector.Point1 > 0) And (SavedPlaneVector.Point1 <= SAPData.NumberPointObjects) Then
              If SAPData.PointObjects(SavedPlaneVector.Point1).alive Then
                thisName = SAPData.PointObjects(SavedPlaneVector.Point1).Name
              End If
            End If
            builder.Append(thisName)
            builder.Append(Space(5))
            builder.Append(GetTranslation("Joint 2 ="))
            builder.Append(Space(1))
            thisName = txtNone
            If (SavedPlaneVector.Point2 > 0) And (SavedPlaneVector.Point2 <= SAPData.NumberPointObjects) Then
              If SAPData.PointObjects(SavedPlaneVector.Point2).alive Then
                thisName = SAPData.PointObjects(SavedPlaneVector.Point2).Name
              End If
            End If
            builder.Append(thisName)
          Case 3
            builder.Append(SAPData.CoordSystem(SavedPlaneVector.csys).csname)
            builder.Append(Space(3))
            builder.Append("X =")
            builder.Append(Space(1))
            builder.Append(cDisplayUnit.GetDisplayValue(SavedPlaneVector.vecx, cDisplayUnit.eType.Length))
            builder.Append(Space(3))
            builder.Append("Y =")
            builder.Append(Space(1))
            builder.Append(cDisplayUnit.GetDisplayValue(SavedPlaneVector.vecy, cDisplayUnit.eType.Length))
            builder.Append(Space(3))
            builder.Append("Z =")
            builder.Append(Space(1))
            builder.Append(cDisplayUnit.GetDisplayValue(SavedPlaneVector.vecz, cDisplayUnit.eType.Length))
        End Select
      End If

      Return builder.ToString()
    End Get
  End Property

  '============================================================================================
  Public Overrides ReadOnly Property TranslationKey As String
    Get
      ' The key under which this view model's translations are looked up.
      Return "AssignJointLocalAxes"
    End Get
  End Property

  '============================================================================================
  ReadOnly Property txtAssignJointLocalAxes() As String
    Get
      Return GetTranslation("Assign Joint Local Axes")
    End Get
  End Property

  '============================================================================================
  ReadOnly Property txtSpecifyStandardLocalAxes() As String
    Get
      Return GetTranslation("Specify Standard Local Axes")
    End Get
  End Property

  '============================================================================================
  ReadOnly Property txtSpecifyAdvancedLocalAxes() As String
    Get
      Return GetTranslation("Specify Advanced Local Axes")
    End Get
  End Property

  '============================================================================================
  ReadOnly Property txtResetLocalAxestoDefault() As String
    Get
      ' The two spaces before "(Global)" are part of the translation lookup text.
      Return GetTranslation("Reset Local Axes to Default  (Global)")
    End Get
  End Property

  '============================================================================================
  ReadOnly Property txtRotation() As String
    Get
      Return GetTranslation("Rotation")
    End Get
  End Property

  '============================================================================================
  ReadOnly Property txtRotationaboutZ() As String
    Get
      Return GetTranslation("Rotation about Z")
    End Get
  End Property

  '============================================================================================
  ReadOnly Property txtRotationaboutY() As String
    Get
      Return GetTranslation("Rotation about Y")
    End Get
  End Property

  '============================================================================================
  ReadOnly Property txtRotationaboutX() As String
    Get
      Return GetTranslation("Rotation about X")
    End Get
  End Property

  '============================================================================================
  ReadOnly Property txtAdvanced() As String
    Get
      Return GetTranslation("Advanced")
    End Get
  End Property

  '============================================================================================
  ReadOnly Property txtModifyShowAdvancedParameters() As String
    Get
      Return GetTranslation("Modify/Show Advanced Parameters...")
    End Get
  End Property

  '============================================================================================
  Public Overrides ReadOnly Property SAP2000HelpTopic As ZENLELIX.Core.UI.eSAP2000HelpTopic
    Get
      Return eSAP2000HelpTopic.Assign_Joint_Local_Axes
    End Get
  End Property

  '============================================================================================
  Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
    Get
      Return eZENLELIXBridgeHelpTopic.AssignJointLocalAxes
    End Get
  End Property

  '============================================================================================
  Protected Overrides Sub UnitsWereChanged()
    ' Notifies the three rotation values after a unit change, so bound text boxes redisplay them.
    OnPropertyChanged(RotationAboutX)
    OnPropertyChanged(RotationAboutY)
    OnPropertyChanged(RotationAboutZ)
  End Sub

  '============================================================================================
  Protected Overrides Function NumberSelectedObjects() As Integer
    ' Reports the selected joint count to the base class. This is the same count
    ' AssignCommandDelegate checks.
    Return SAPData.NumberSelectedPointObjects
  End Function

  '============================================================================================
  Private Sub ResetFormToDefaultValues()

    ' The backing fields are written directly, bypassing the setters, so this method must raise
    ' every dependent notification itself. The list matches the LocalAxesType setter plus the
    ' three rotations.
    _LocalAxesType = eLocalAxesType.Standard          ' It makes more sense this way
    ' Only .Value is changed, so the existing cValueDouble objects bound to the text boxes are
    ' kept.
    _RotationAboutX.Value = 0.0
    _RotationAboutY.Value = 0.0
    _RotationAboutZ.Value = 0.0

    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.LocalAxesType))
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.RotationAboutX))
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.RotationAboutY))
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.RotationAboutZ))
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.LocalAxesTypeStandardSelected))
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.LocalAxesTypeAdvancedSelected))
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.LocalAxesTypeResetToDefaultSelected))
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.LocalAxesTypeResetToDefaultNotSelected))
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.AxialVectTextLine1))
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.AxialVectTextLine2))
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.LocalPlaneTextLine))
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.PlaneVectTextLine1))
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.PlaneVectTextLine2))
    ' The advanced command is re-raised because the mode may have left Advanced, which turns its
    ' CanExecute False.
    DefineAdvancedCommand.RaiseCanExecuteChanged()
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.DefineAdvancedCommand))

  End Sub

  '============================================================================================
  Private Sub GetPointObjects()
    ' Refills SAPData.NumberPointObjects and SAPData.PointObjects through the callback layer.
    ' Several readers call it first, so joint indices are checked against current data.
    Call CallBackDefinitions.GetPointObjects(SAPData.NumberPointObjects, SAPData.PointObjects)
  End Sub

  '============================================================================================
  Private Sub CoordSystemsChanged()
    ' Refills SAPData.NumberCoordSystems and SAPData.CoordSystem. It runs at construction, before
    ' ShowAdvanced, and on each CoordSystemsChanged event.
    Call CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)
  End Sub

  '============================================================================================
  Protected Overrides Sub SaveSharedData()
    ' Copies the instance state into the Shared fields, so the next dialog instance starts from it
    ' and Apply sends these values.
    SavedLocalAxesType = _LocalAxesType
    SavedRotationAboutX = _RotationAboutX.Value
    SavedRotationAboutY = _RotationAboutY.Value
    SavedRotationAboutZ = _RotationAboutZ.Value
  End Sub

  '============================================================================================
  ' Overridable method for derived classes
  Protected Overrides Sub UpdateApply()
    ' Re-raises CanExecute on a freshly built command and then notifies the property, so bindings
    ' pick up a current delegate.
    ApplyCommand.RaiseCanExecuteChanged()
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.ApplyCommand))
  End Sub

  '============================================================================================
  Private Sub ShowAdvanced()
    ' Both lists are refreshed before the advanced dialog opens, so it works against current
    ' joints and coordinate systems.
    Call GetPointObjects()
    Call CoordSystemsChanged()
    ' The current Shared values are passed in, and the result is read right after construction.
    ' The saved settings are replaced only when ViewCancelled is False; a cancel keeps the
    ' previous ones.
    Dim advancedForm As New AssignAdvancedLocalAxesViewModel(Me, AssignAdvancedLocalAxesViewModel.eAxesFor.Joint, _
                                                             SavedPlane2, SavedAxialVector, SavedPlaneVector, eViewAction.Modify)
    If Not advancedForm.ViewCancelled Then
      SavedPlane2 = advancedForm.Plane2
      ' AxialVector and PlaneVector are stored through Clone rather than assigned directly from
      ' the advanced dialog's members.
      SavedAxialVector = advancedForm.AxialVector.Clone
      SavedPlaneVector = advancedForm.PlaneVector.Clone
    End If

    ' The summary lines are refreshed whether or not the dialog was cancelled. In a mode other
    ' than Advanced they still evaluate to empty strings.
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.AxialVectTextLine1))
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.AxialVectTextLine2))
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.LocalPlaneTextLine))
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.PlaneVectTextLine1))
    OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.PlaneVectTextLine2))

  End Sub

  '============================================================================================
  Protected Overrides Sub Apply(Optional fromOK As Boolean = False)

    ' With no view there is nothing to validate, so the apply proceeds. With a view, an invalid
    ' entry stops the apply before anything is saved or sent.
    If _View Is Nothing OrElse ValidateView(_View) Then
      ' This must come before the callbacks, because they read the Saved fields, not the instance
      ' fields.
      Call SaveSharedData()

      If _LocalAxesType = eLocalAxesType.Standard Then
        ' The rotations are passed in the order Z, Y, X.
        CallBackDefinitions.AssignJointLocalAxesStandard(SavedRotationAboutZ, SavedRotationAboutY, SavedRotationAboutX)

      ElseIf _LocalAxesType = eLocalAxesType.Advanced Then
        ' NOTE:  Only need to get point data if one of the vectors was defined using points
        If (SavedAxialVector.vectoption = 2) Or (SavedPlaneVector.vectoption = 2) Then
          ' The joint list is refetched only when at least one vector uses option 2 (two joints),
          ' since only then are point indices sent.
          Call GetPointObjects()
          If SavedAxialVector.vectoption = 2 Then
            ' Indices that CheckPointObjectIsValid rejects are set to 0 in the Shared data, so the
            ' callback and future dialogs never receive them. Index 0 then shows as txtNone in the
            ' summary line, which is why that line is notified.
            If Not CheckPointObjectIsValid(SavedAxialVector.Point1) Then SavedAxialVector.Point1 = 0
            If Not CheckPointObjectIsValid(SavedAxialVector.Point2) Then SavedAxialVector.Point2 = 0
            OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.AxialVectTextLine2))
          End If
          If SavedPlaneVector.vectoption = 2 Then
            If Not CheckPointObjectIsValid(SavedPlaneVector.Point1) Then SavedPlaneVector.Point1 = 0
            If Not CheckPointObjectIsValid(SavedPlaneVector.Point2) Then SavedPlaneVector.Point2 = 0
            OnPropertyChanged(GetPropertyName(Function(obj As AssignJointLocalAxesViewModel) obj.PlaneVectTextLine2))
          End If
        End If
        ' The advanced call sends the saved rotations in Z, Y, X order together with the plane and
        ' both vectors. These are the vectors just cleaned of invalid joints.
        CallBackDefinitions.AssignJointLocalAxesAdvanced(SavedRotationAboutZ, SavedRotationAboutY, SavedRotationAboutX, _
                                                         SavedPlane2, SavedAxialVector, SavedPlaneVector)

      ElseIf _LocalAxesType = eLocalAxesType.ResetToDefault Then
        ' Reset needs no parameters; the rotations and advanced settings are still saved above but
        ' not sent.
        CallBackDefinitions.AssignJointLocalAxesResetToDefault()

      End If
    End If
  End Sub

  '============================================================================================
  Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean

    ' Returns False for a missing text box or an unknown property name, and True for the three
    ' handled rotation names.
    If oneTextBox Is Nothing Then
      Return False
    End If

    ' Each rotation is tied to S_POINTOBJECTS as the key type and to the field name picked per
    ' axis: c for X, B for Y and a for Z. The saved double and the instance wrapper are passed
    ' along too.
    Dim key As Type = GetType(S_POINTOBJECTS)
    Select Case propertyName
      Case "RotationAboutX"
        Dim propName As String = GetPropertyName(Function(obj As S_POINTOBJECTS) obj.c)
        Call SetTextBoxDouble(oneTextBox, propertyName, key, propName, _
                              SavedRotationAboutX, _RotationAboutX)
        Return True
      Case "RotationAboutY"
        Dim propName As String = GetPropertyName(Function(obj As S_POINTOBJECTS) obj.B)
        Call SetTextBoxDouble(oneTextBox, propertyName, key, propName, _
                              SavedRotationAboutY, _RotationAboutY)
        Return True
      Case "RotationAboutZ"
        Dim propName As String = GetPropertyName(Function(obj As S_POINTOBJECTS) obj.a)
        Call SetTextBoxDouble(oneTextBox, propertyName, key, propName, _
                              SavedRotationAboutZ, _RotationAboutZ)
        Return True

    End Select

    Return False

  End Function

  '============================================================================================
  Public Class AssignCommandDelegate
    Inherits DelegateCommand

    Public Sub New(ByVal action As Action)
      MyBase.New(action)
    End Sub

    Public Overrides Function CanExecute(parameter As Object) As Boolean
      ' Apply is available only when the model is unlocked and at least one point object is
      ' selected. This reads the shared SAPData count, not instance state.
      Return ModelIsUnlockedShared AndAlso
             (SAPData.NumberSelectedPointObjects > 0)
    End Function
  End Class

  '============================================================================================
  Public Class DefineAdvancedCommandDelegate
    Inherits DelegateCommand

    ''' <summary>
    ''' The mode captured when the delegate was built. It is not updated afterwards, so a new
    ''' delegate is needed after each mode change.
    ''' </summary>
    Private m_LocalAxesType As eLocalAxesType

    Public Sub New(ByVal action As Action, ByVal localAxesType As eLocalAxesType)
      MyBase.New(action)
      m_LocalAxesType = localAxesType
    End Sub

    Public Overrides Function CanExecute(parameter As Object) As Boolean
      ' The advanced dialog can be opened only in Advanced mode, and only while the model is
      ' unlocked.
      Return ModelIsUnlockedShared AndAlso
             (m_LocalAxesType = eLocalAxesType.Advanced)
    End Function
  End Class

  '============================================================================================
  Public Enum eLocalAxesType
    ''' <summary>
    ''' Standard = 1, so Advanced = 2 and ResetToDefault = 3 by implicit increment.
    ''' SavedLocalAxesType starts at Standard.
    ''' </summary>
    Standard = 1
    Advanced
    ResetToDefault
  End Enum


End Class
End Namespace
