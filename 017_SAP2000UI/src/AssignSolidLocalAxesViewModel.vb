' This view model drives a dialog that assigns local axes to the selected solid objects in one of
' three modes: standard rotations about X, Y and Z, advanced reference vectors plus a local plane,
' or a reset to default. Shared fields hold the last mode, rotations, plane and two vector
' specifications, so each new instance reopens with the previous choices. The instance copies the
' mode in at construction and writes mode and rotations back in SaveSharedData, while the plane
' and vectors change only when the advanced dialog closes without being cancelled. The summary
' text properties describe the saved advanced vectors and are empty unless the advanced mode is
' selected. Apply validates the view, saves the shared data and then calls the assignment callback
' for the chosen mode.
Imports System.ComponentModel
Imports System.Windows.Controls
Imports ZENLELIX.Core.UI.ViewModelBase
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
    ''' <summary>
    ''' Keeps per-instance editing state for mode and rotations, but reads and writes the advanced
    ''' plane and vectors directly in the shared fields, so every instance of the dialog sees the
    ''' same advanced settings.
    ''' </summary>
    Public Class AssignSolidLocalAxesViewModel
        Inherits ViewModelBaseAssign

#Region " Class specific enums and fields "

        ''' <summary>
        ''' The numeric values select the branch in Apply and drive the boolean selection properties
        ''' bound to the view; a value outside 1 to 3 selects no branch in Apply, so nothing is
        ''' assigned.
        ''' </summary>
        Public Enum eLocalAxesType
            Standard = 1
            Advanced = 2
            ResetToDefault = 3
        End Enum

        ''' <summary>
        ''' Instance copy of the mode, seeded from SavedLocalAxesType in DoNewActions and copied
        ''' back only by SaveSharedData, so switching modes and closing without applying leaves the
        ''' shared choice unchanged.
        ''' </summary>
        Private _LocalAxesType As eLocalAxesType

        ''' <summary>
        ''' Editable rotation values bound to the view; ResetFormToDefaultValues and SaveSharedData
        ''' read their Value, so they must be set before either runs.
        ''' </summary>
        Private _RotationAboutX As cValueDouble
        Private _RotationAboutY As cValueDouble
        Private _RotationAboutZ As cValueDouble

        'The following variables are shared between all objects
        '  and are used to keep the state between dialog boxes
        Private Shared SavedLocalAxesType As eLocalAxesType = eLocalAxesType.Standard

        ''' <summary>
        ''' Last applied rotations, passed to the assignment callbacks in Apply after SaveSharedData
        ''' refreshes them from the instance fields.
        ''' </summary>
        Private Shared SavedRotationAboutX As Double = 0
        Private Shared SavedRotationAboutY As Double = 0
        Private Shared SavedRotationAboutZ As Double = 0

        ''' <summary>
        ''' Advanced settings live only here, not in instance fields, so the summary text lines and
        ''' Apply always work from these shared copies.
        ''' </summary>
        Private Shared SavedPlane2 As AssignAdvancedLocalAxesViewModel.ePlane2 = AssignAdvancedLocalAxesViewModel.ePlane2.Plane31
        ''' <summary>
        ''' Both vector specifications are replaced by clones when the advanced dialog is accepted,
        ''' and Apply may reset their joint indices to 0 in place.
        ''' </summary>
        Private Shared SavedAxialVector As CSIMDIForm.SAP2000Form.TYVectorSpecification
        Private Shared SavedPlaneVector As CSIMDIForm.SAP2000Form.TYVectorSpecification
#End Region

#Region " Constructors, destructors "

        ''' <summary>
        ''' Runs once before any instance is created, giving both vector specifications their
        ''' starting values so the first advanced summary has something to show.
        ''' </summary>
        Shared Sub New()
            ' Option 1 is the case the summary text reports as a coordinate direction; csys and
            ' dir1 are indexes read back by AxialVectTextLine2, and the user vector starts as (0,
            ' 0, 1).
            SavedAxialVector.vectoption = 1
            SavedAxialVector.csys = 1
            SavedAxialVector.dir1 = 3
            SavedAxialVector.dir2 = 0
            SavedAxialVector.Point1 = 0
            SavedAxialVector.Point2 = 0
            SavedAxialVector.vecx = 0
            SavedAxialVector.vecy = 0
            SavedAxialVector.vecz = 1

            ' The plane vector also starts in option 1, with dir1 used as the primary and dir2 as
            ' the secondary direction in PlaneVectTextLine2; its user vector starts as (1, 0, 0).
            SavedPlaneVector.vectoption = 1
            SavedPlaneVector.csys = 1
            SavedPlaneVector.dir1 = 1
            SavedPlaneVector.dir2 = 2
            SavedPlaneVector.Point1 = 0
            SavedPlaneVector.Point2 = 0
            SavedPlaneVector.vecx = 1
            SavedPlaneVector.vecy = 0
            SavedPlaneVector.vecz = 0
        End Sub

        ''' <summary>
        '''   Constructor to implicitly set RunAction to true.
        ''' </summary>
        Public Sub New()
            ' Passes -1 to the base constructor in place of a specific view action; both
            ' constructors then share DoNewActions.
            MyBase.New(-1)
            DoNewActions()
        End Sub

        ''' <summary>
        '''   Constructor for a specific view action.
        ''' </summary>
        ''' <param name="viewAction">User specified view action.</param>
        Public Sub New(ByVal viewAction As eViewAction)
            MyBase.New(viewAction)
            DoNewActions()
        End Sub

        ''' <summary>
        ''' Order matters here: the mode must be restored and the point and coordinate-system tables
        ''' loaded before CreateView, because the view's bindings read the summary text lines, which
        ''' index into those tables.
        ''' </summary>
        Private Sub DoNewActions()
            ' Restores the mode chosen in the last dialog of this kind.
            _LocalAxesType = SavedLocalAxesType

            ' Loads both tables so that names of joints and coordinate systems resolve when the
            ' text lines are first read.
            GetPointObjects()
            CoordSystemsChanged()

            CreateView(ViewEnum.AssignSolidLocalAxes)

            ' Keeps the coordinate-system table current while the dialog is open, since the
            ' summary lines look up system names by index.
            AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        End Sub

#End Region

#Region " Public interface to the view.  Contains representations of view elements "

#Region "Local Axes Type"

        ''' <summary>
        ''' Selected mode; the view binds its radio buttons through the four boolean properties
        ''' rather than this value directly.
        ''' </summary>
        Public Property LocalAxesType As eLocalAxesType
            Get
                Return _LocalAxesType
            End Get
            Set(value As eLocalAxesType)
                ' The setter only stores the value; the shared mode is updated later by
                ' SaveSharedData during Apply.
                _LocalAxesType = value

                ' Every property whose value depends on the mode must be notified here, otherwise
                ' the radio buttons, the advanced button and the summary text would keep showing
                ' the old mode.
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, eLocalAxesType)(Function(obj) obj.LocalAxesType))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeStandardSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeAdvancedSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeResetToDefaultSelected))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeResetToDefaultNotSelected))

                ' DefineAdvancedCommand builds a new delegate on every read, capturing the current
                ' mode, so the property change below is what makes the view pick up an instance
                ' whose CanExecute reflects the new selection.
                DefineAdvancedCommand.RaiseCanExecuteChanged()
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, DefineAdvancedCommandDelegate)(Function(obj) obj.DefineAdvancedCommand))

                ' The five summary lines switch between empty and filled text when the mode enters
                ' or leaves Advanced.
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, String)(Function(obj) obj.AxialVectTextLine1))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, String)(Function(obj) obj.AxialVectTextLine2))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, String)(Function(obj) obj.LocalPlaneTextLine))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, String)(Function(obj) obj.PlaneVectTextLine1))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, String)(Function(obj) obj.PlaneVectTextLine2))
            End Set
        End Property

#End Region

#Region "Rotation"

        ''' <summary>
        ''' Setting a new object notifies the view; changes made through the existing object's Value
        ''' are not announced by this setter.
        ''' </summary>
        Public Property RotationAboutX As cValueDouble
            Get
                Return _RotationAboutX
            End Get
            Set(value As cValueDouble)
                _RotationAboutX = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, cValueDouble)(Function(obj) obj.RotationAboutX))
            End Set
        End Property

        Public Property RotationAboutY As cValueDouble
            Get
                Return _RotationAboutY
            End Get
            Set(value As cValueDouble)
                _RotationAboutY = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, cValueDouble)(Function(obj) obj.RotationAboutY))
            End Set
        End Property

        Public Property RotationAboutZ As cValueDouble
            Get
                Return _RotationAboutZ
            End Get
            Set(value As cValueDouble)
                _RotationAboutZ = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, cValueDouble)(Function(obj) obj.RotationAboutZ))
            End Set
        End Property

#End Region

#Region " Command properties "

        ''' <summary>
        ''' Enables Apply only while the model is unlocked and at least one solid object is
        ''' selected; for example, with zero selected solids the command reports it cannot run.
        ''' </summary>
        Public Class AssignCommandDelegate
            Inherits DelegateCommand

            Public Sub New(ByVal action As Action)
                MyBase.New(action)
            End Sub

            ''' <summary>
            ''' Reads shared state only, so the result can change without any property of this view
            ''' model changing; UpdateApply is where the view is told to re-query it.
            ''' </summary>
            Public Overrides Function CanExecute(parameter As Object) As Boolean
                Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedSolidObjects > 0
            End Function
        End Class

        ''' <summary>
        ''' A new delegate is returned on each read, so notifications about this property make the
        ''' view fetch a fresh instance.
        ''' </summary>
        Public ReadOnly Property ApplyCommand As AssignCommandDelegate
            Get
                Return New AssignCommandDelegate(Sub() Apply())
            End Get
        End Property

        ''' <summary>
        ''' Captures the mode at construction, so a delegate instance never changes its answer; a
        ''' mode change requires a new instance, supplied by reading DefineAdvancedCommand again.
        ''' </summary>
        Public Class DefineAdvancedCommandDelegate
            Inherits DelegateCommand

            Private m_LocalAxesType As eLocalAxesType

            Public Sub New(ByVal action As Action, ByVal localAxesType As eLocalAxesType)
                MyBase.New(action)
                m_LocalAxesType = localAxesType
            End Sub

            ''' <summary>
            ''' True only while the model is unlocked and the captured mode is Advanced.
            ''' </summary>
            Public Overrides Function CanExecute(parameter As Object) As Boolean
                Return ModelIsUnlockedShared AndAlso m_LocalAxesType = eLocalAxesType.Advanced
            End Function
        End Class

        ''' <summary>
        ''' Each read wraps ShowAdvanced with the current mode, which is how CanExecute tracks the
        ''' selection.
        ''' </summary>
        Public ReadOnly Property DefineAdvancedCommand As DefineAdvancedCommandDelegate
            Get
                Return New DefineAdvancedCommandDelegate(Sub() ShowAdvanced(), _LocalAxesType)
            End Get
        End Property

        ''' <summary>
        ''' Resets only this instance's mode and rotations; the saved advanced plane and vectors are
        ''' untouched.
        ''' </summary>
        Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
            Get
                Return New DelegateCommand(Sub() ResetFormToDefaultValues())
            End Get
        End Property

        ''' <summary>
        ''' The three selected flags are mutually exclusive because each compares the single mode
        ''' field with one enum value.
        ''' </summary>
        Public ReadOnly Property LocalAxesTypeStandardSelected As Boolean
            Get
                Return _LocalAxesType = eLocalAxesType.Standard
            End Get
        End Property

        Public ReadOnly Property LocalAxesTypeAdvancedSelected As Boolean
            Get
                Return _LocalAxesType = eLocalAxesType.Advanced
            End Get
        End Property

        Public ReadOnly Property LocalAxesTypeResetToDefaultSelected As Boolean
            Get
                Return _LocalAxesType = eLocalAxesType.ResetToDefault
            End Get
        End Property

        ''' <summary>
        ''' Lets the view disable inputs when resetting to default, because no rotation or vector is
        ''' used in that mode.
        ''' </summary>
        Public ReadOnly Property LocalAxesTypeResetToDefaultNotSelected As Boolean
            Get
                Return _LocalAxesType <> eLocalAxesType.ResetToDefault
            End Get
        End Property

        ''' <summary>
        ''' Produces a label and the vector type name only in Advanced mode; for any other mode, or
        ''' a vectoption outside 1 to 3, the type name part is left out or the whole line is empty.
        ''' </summary>
        Public ReadOnly Property AxialVectTextLine1 As String
            Get
                Dim strB As New System.Text.StringBuilder("")

                If _LocalAxesType = eLocalAxesType.Advanced Then
                    strB.Append(GetTranslation("Axial Reference Vector Type"))
                    strB.Append(":")
                    strB.Append(Space(2))

                    ' The option numbers map to the same three type names as in
                    ' PlaneVectTextLine1.
                    Select Case SavedAxialVector.vectoption
                        Case 1
                            strB.Append(GetTranslation("Coordinate Direction"))
                        Case 2
                            strB.Append(GetTranslation("Two Joints"))
                        Case 3
                            strB.Append(GetTranslation("User Vectors"))
                    End Select
                End If

                Return strB.ToString()
            End Get
        End Property

        ''' <summary>
        ''' Describes the saved axial vector in detail: a coordinate system and direction, two joint
        ''' names, or a coordinate system and the three vector components.
        ''' </summary>
        Public ReadOnly Property AxialVectTextLine2 As String
            Get
                Dim strB As New System.Text.StringBuilder("")

                If _LocalAxesType = eLocalAxesType.Advanced Then
                    ' Each case reads indexes from the shared vector into the coordinate-system or
                    ' point-object tables loaded earlier.
                    Select Case SavedAxialVector.vectoption
                        Case 1
                            'Coordinate Direction
                            strB.Append(SAPData.CoordSystem(SavedAxialVector.csys).csname)
                            strB.Append(Space(1))
                            ' dir1 is stored as a number and converted to the enum only to fetch
                            ' its description.
                            Dim dir As AssignAdvancedLocalAxesViewModel.eCoordinateDirection = DirectCast(SavedAxialVector.dir1, AssignAdvancedLocalAxesViewModel.eCoordinateDirection)
                            strB.Append(cEnumTypeConverter.GetEnumDescription(dir))
                        ' The point-object table is refreshed before reading it, so joints added
                        ' or removed since the dialog opened are reflected.
                        Case 2
                            'Two Joints
                            Call GetPointObjects()

                            strB.Append(GetTranslation("Joint 1 ="))
                            strB.Append(Space(1))
                            ' Falls back to txtNone unless the index is between 1 and
                            ' NumberPointObjects and the joint is alive; for example Point1 = 5
                            ' with 3 point objects shows txtNone, as does the initial value 0.
                            Dim name As String = txtNone
                            If SavedAxialVector.Point1 > 0 AndAlso SavedAxialVector.Point1 <= SAPData.NumberPointObjects AndAlso SAPData.PointObjects(SavedAxialVector.Point1).alive Then name = SAPData.PointObjects(SavedAxialVector.Point1).Name
                            strB.Append(name)
                            strB.Append(Space(5))

                            strB.Append(GetTranslation("Joint 2 ="))
                            strB.Append(Space(1))
                            ' The second joint uses the same bounds and alive test as the first.
                            name = txtNone
                            If SavedAxialVector.Point2 > 0 AndAlso SavedAxialVector.Point2 <= SAPData.NumberPointObjects AndAlso SAPData.PointObjects(SavedAxialVector.Point2).alive Then name = SAPData.PointObjects(SavedAxialVector.Point2).Name
                            strB.Append(name)
                        ' Vector components are formatted with the coordinates display unit, so
                        ' they follow the current unit setting.
                        Case 3
                            'User Vectors
                            strB.Append(SAPData.CoordSystem(SavedAxialVector.csys).csname)
                            strB.Append(Space(3))

                            strB.Append("X =")
                            strB.Append(Space(1))
                            strB.Append(cDisplayUnit.GetDisplayValue(SavedAxialVector.vecx, cDisplayUnit.eType.Coordinates))
                            strB.Append(Space(3))
                            strB.Append("Y =")
                            strB.Append(Space(1))
                            strB.Append(cDisplayUnit.GetDisplayValue(SavedAxialVector.vecy, cDisplayUnit.eType.Coordinates))
                            strB.Append(Space(3))
                            strB.Append("Z =")
                            strB.Append(Space(1))
                            strB.Append(cDisplayUnit.GetDisplayValue(SavedAxialVector.vecz, cDisplayUnit.eType.Coordinates))
                    End Select
                End If

                Return strB.ToString()
            End Get
        End Property

        ''' <summary>
        ''' Shows the saved local plane's enum description, in Advanced mode only.
        ''' </summary>
        Public ReadOnly Property LocalPlaneTextLine As String
            Get
                Dim strB As New System.Text.StringBuilder("")

                If _LocalAxesType = eLocalAxesType.Advanced Then
                    strB.Append(GetTranslation("Local Plane ="))
                    strB.Append(Space(1))
                    strB.Append(cEnumTypeConverter.GetEnumDescription(SavedPlane2))
                End If

                Return strB.ToString()
            End Get
        End Property

        ''' <summary>
        ''' Same layout as AxialVectTextLine1, applied to the plane reference vector.
        ''' </summary>
        Public ReadOnly Property PlaneVectTextLine1 As String
            Get
                Dim strB As New System.Text.StringBuilder("")

                If _LocalAxesType = eLocalAxesType.Advanced Then
                    strB.Append(GetTranslation("Plane Reference Vector Type"))
                    strB.Append(":")
                    strB.Append(Space(2))

                    Select Case SavedPlaneVector.vectoption
                        Case 1
                            strB.Append(GetTranslation("Coordinate Direction"))
                        Case 2
                            strB.Append(GetTranslation("Two Joints"))
                        Case 3
                            strB.Append(GetTranslation("User Vectors"))
                    End Select
                End If

                Return strB.ToString()
            End Get
        End Property

        ''' <summary>
        ''' Same as AxialVectTextLine2 except that the coordinate-direction case lists both a
        ''' primary (dir1) and a secondary (dir2) direction, each prefixed with the same coordinate
        ''' system name.
        ''' </summary>
        Public ReadOnly Property PlaneVectTextLine2 As String
            Get
                Dim strB As New System.Text.StringBuilder("")

                If _LocalAxesType = eLocalAxesType.Advanced Then
                    Select Case SavedPlaneVector.vectoption
                        Case 1
                            'Coordinate Direction
                            strB.Append(GetTranslation("Primary"))
                            strB.Append(":")
                            strB.Append(Space(2))
                            strB.Append(SAPData.CoordSystem(SavedPlaneVector.csys).csname)
                            strB.Append(Space(1))
                            ' Both directions are looked up in the single coordinate system given
                            ' by csys.
                            Dim dir As AssignAdvancedLocalAxesViewModel.eCoordinateDirection = DirectCast(SavedPlaneVector.dir1, AssignAdvancedLocalAxesViewModel.eCoordinateDirection)
                            strB.Append(cEnumTypeConverter.GetEnumDescription(dir))
                            strB.Append(Space(8))
                            strB.Append(GetTranslation("Secondary"))
                            strB.Append(":")
                            strB.Append(Space(2))
                            strB.Append(SAPData.CoordSystem(SavedPlaneVector.csys).csname)
                            strB.Append(Space(1))
                            dir = DirectCast(SavedPlaneVector.dir2, AssignAdvancedLocalAxesViewModel.eCoordinateDirection)
                            strB.Append(cEnumTypeConverter.GetEnumDescription(dir))
                        ' Refreshes the point-object table before reading joint names.
                        Case 2
                            'Two joints
                            Call GetPointObjects()

                            strB.Append(GetTranslation("Joint 1 ="))
                            strB.Append(Space(1))
                            ' Joints outside 1 to NumberPointObjects, or no longer alive, show as
                            ' txtNone.
                            Dim name As String = txtNone
                            If SavedPlaneVector.Point1 > 0 AndAlso SavedPlaneVector.Point1 <= SAPData.NumberPointObjects AndAlso SAPData.PointObjects(SavedPlaneVector.Point1).alive Then name = SAPData.PointObjects(SavedPlaneVector.Point1).Name
                            strB.Append(name)
                            strB.Append(Space(5))

                            strB.Append(GetTranslation("Joint 2 ="))
                            strB.Append(Space(1))
                            name = txtNone
                            If SavedPlaneVector.Point2 > 0 AndAlso SavedPlaneVector.Point2 <= SAPData.NumberPointObjects AndAlso SAPData.PointObjects(SavedPlaneVector.Point2).alive Then name = SAPData.PointObjects(SavedPlaneVector.Point2).Name
                            strB.Append(name)

                        ' Components use the same coordinates display unit formatting as the axial
                        ' vector.
                        Case 3
                            'User Vectors
                            strB.Append(SAPData.CoordSystem(SavedPlaneVector.csys).csname)
                            strB.Append(Space(3))

                            strB.Append("X =")
                            strB.Append(Space(1))
                            strB.Append(cDisplayUnit.GetDisplayValue(SavedPlaneVector.vecx, cDisplayUnit.eType.Coordinates))
                            strB.Append(Space(3))
                            strB.Append("Y =")
                            strB.Append(Space(1))
                            strB.Append(cDisplayUnit.GetDisplayValue(SavedPlaneVector.vecy, cDisplayUnit.eType.Coordinates))
                            strB.Append(Space(3))
                            strB.Append("Z =")
                            strB.Append(Space(1))
                            strB.Append(cDisplayUnit.GetDisplayValue(SavedPlaneVector.vecz, cDisplayUnit.eType.Coordinates))

                    End Select
                End If

                Return strB.ToString()
            End Get
        End Property


#End Region

#Region " Text properties "

        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "AssignSolidLocalAxes"
            End Get
        End Property

        ''' <summary>
        ''' Each caption below passes its English text to GetTranslation, so editing a literal
        ''' changes what is looked up.
        ''' </summary>
        Public ReadOnly Property txtAssignSolidLocalAxes As String
            Get
                Return GetTranslation("Assign Solid Local Axes")
            End Get
        End Property

        Public ReadOnly Property txtSpecifyStandardLocalAxes As String
            Get
                Return GetTranslation("Specify Standard Local Axes")
            End Get
        End Property

        Public ReadOnly Property txtSpecifyAdvancedLocalAxes As String
            Get
                Return GetTranslation("Specify Advanced Local Axes")
            End Get
        End Property

        ''' <summary>
        ''' The double space inside the literal is part of the text sent to GetTranslation, so it
        ''' has to stay as written.
        ''' </summary>
        Public ReadOnly Property txtResetLocalAxestoDefault As String
            Get
                Return GetTranslation("Reset Local Axes to Default  (Global)")
            End Get
        End Property

        Public ReadOnly Property txtRotation As String
            Get
                Return GetTranslation("Rotation")
            End Get
        End Property

        Public ReadOnly Property txtRotationaboutZ As String
            Get
                Return GetTranslation("Rotation about Z")
            End Get
        End Property

        Public ReadOnly Property txtRotationaboutY As String
            Get
                Return GetTranslation("Rotation about Y")
            End Get
        End Property

        Public ReadOnly Property txtRotationaboutX As String
            Get
                Return GetTranslation("Rotation about X")
            End Get
        End Property

        Public ReadOnly Property txtAdvanced As String
            Get
                Return GetTranslation("Advanced")
            End Get
        End Property

        Public ReadOnly Property txtModifyShowAdvancedParameters As String
            Get
                Return GetTranslation("Modify/Show Advanced Parameters...")
            End Get
        End Property

#End Region

#Region " Help Topic Properties "
        ''' <summary>
        ''' Both help properties return the topic for assigning local axes to solids, one for each
        ''' help enumeration the base class exposes.
        ''' </summary>
        Public Overrides ReadOnly Property SAP2000HelpTopic As ZENLELIX.Core.UI.eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.DHASSIGN_Local_Axes_Solids_1
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As ZENLELIX.Core.UI.eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.DHASSIGN_Local_Axes_Solids_1
            End Get
        End Property
#End Region

#End Region

#Region " Methods "

        ''' <summary>
        ''' Raises notifications for the three rotation values so their displayed text is
        ''' re-evaluated after a unit change.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
            OnPropertyChanged(RotationAboutX)
            OnPropertyChanged(RotationAboutY)
            OnPropertyChanged(RotationAboutZ)
        End Sub

        ''' <summary>
        ''' Counts selected solid objects, the same count that gates AssignCommandDelegate.
        ''' </summary>
        Protected Overrides Function NumberSelectedObjects() As Integer
            Return SAPData.NumberSelectedSolidObjects
        End Function

        ''' <summary>
        ''' Resets the instance fields directly and then raises every notification the LocalAxesType
        ''' setter would raise, plus those for the rotations.
        ''' </summary>
        Private Sub ResetFormToDefaultValues()
            ' The field is written instead of the property to avoid a second round of
            ' notifications; the list below must therefore stay in step with the setter's list.
            _LocalAxesType = eLocalAxesType.Standard
            ' Writes through the existing value objects, which must already exist, and the shared
            ' rotations keep their old values until the next Apply.
            _RotationAboutX.Value = 0.0R
            _RotationAboutY.Value = 0.0R
            _RotationAboutZ.Value = 0.0R

            ' Notifies the mode, the rotations and the three radio-button flags.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, eLocalAxesType)(Function(obj) obj.LocalAxesType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, cValueDouble)(Function(obj) obj.RotationAboutX))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, cValueDouble)(Function(obj) obj.RotationAboutY))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, cValueDouble)(Function(obj) obj.RotationAboutZ))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeStandardSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeAdvancedSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeResetToDefaultSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, Boolean)(Function(obj) obj.LocalAxesTypeResetToDefaultNotSelected))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, String)(Function(obj) obj.AxialVectTextLine1))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, String)(Function(obj) obj.AxialVectTextLine2))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, String)(Function(obj) obj.LocalPlaneTextLine))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, String)(Function(obj) obj.PlaneVectTextLine1))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, String)(Function(obj) obj.PlaneVectTextLine2))

            ' Same rebinding of the advanced command as in the LocalAxesType setter, so its
            ' enabled state follows the reset to Standard.
            DefineAdvancedCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, DefineAdvancedCommandDelegate)(Function(obj) obj.DefineAdvancedCommand))
        End Sub

#Region " Shared ( between controls ) methods "

        ''' <summary>
        ''' Fills SAPData's point-object count and table through the callback; the text lines and
        ''' Apply read this table afterwards.
        ''' </summary>
        Private Sub GetPointObjects()
            CallBackDefinitions.GetPointObjects(SAPData.NumberPointObjects, SAPData.PointObjects)
        End Sub

        ''' <summary>
        ''' Fills the coordinate-system count and table; it is also the CoordSystemsChanged event
        ''' handler registered in DoNewActions.
        ''' </summary>
        Private Sub CoordSystemsChanged()
            CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)
        End Sub

        ''' <summary>
        ''' Copies mode and rotations to the shared fields; advanced plane and vectors are saved
        ''' only by ShowAdvanced.
        ''' </summary>
        Protected Overrides Sub SaveSharedData()
            SavedLocalAxesType = _LocalAxesType
            SavedRotationAboutX = _RotationAboutX.Value
            SavedRotationAboutY = _RotationAboutY.Value
            SavedRotationAboutZ = _RotationAboutZ.Value
        End Sub

        ''' <summary>
        '''   Updates the state of the ApplyCommand
        ''' </summary>
        Protected Overrides Sub UpdateApply()
            ' ApplyCommand yields a new instance on each read, so the property change that follows
            ' is what makes the view re-evaluate Apply's enabled state.
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, AssignCommandDelegate)(Function(obj) obj.ApplyCommand))
        End Sub

        ''' <summary>
        ''' Opens the advanced dialog with the current shared plane and vectors and stores its
        ''' results only when it was not cancelled.
        ''' </summary>
        Private Sub ShowAdvanced()
            'Make sure these are updated as the user may create new items 
            'in the advanced form then cancel
            GetPointObjects()
            ' Both tables are reloaded before the advanced dialog opens so it starts from current
            ' joints and coordinate systems.
            CoordSystemsChanged()

            ' Passes the shared values in and marks the target as solid objects; results are read
            ' from the dialog's properties after it returns.
            Dim advancedVM As New AssignAdvancedLocalAxesViewModel(Me, AssignAdvancedLocalAxesViewModel.eAxesFor.Solid, SavedPlane2, SavedAxialVector, SavedPlaneVector, eViewAction.Show)

            ' On cancel the shared values are left as they were.
            If Not advancedVM.ViewCancelled Then
                SavedPlane2 = advancedVM.Plane2
                ' Clones are stored so the shared vectors are copies of the dialog's own vector
                ' objects.
                SavedAxialVector = advancedVM.AxialVector.Clone
                SavedPlaneVector = advancedVM.PlaneVector.Clone
            End If

            ' The summaries are refreshed even after a cancel, since the tables reloaded above may
            ' have changed the joint or system names shown.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, String)(Function(obj) obj.AxialVectTextLine1))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, String)(Function(obj) obj.AxialVectTextLine2))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, String)(Function(obj) obj.LocalPlaneTextLine))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, String)(Function(obj) obj.PlaneVectTextLine1))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, String)(Function(obj) obj.PlaneVectTextLine2))

        End Sub

        ''' <summary>
        ''' Does nothing unless there is no view or the view validates, and it always saves the
        ''' shared data before calling a callback, so the values sent are the ones just entered.
        ''' </summary>
        Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)

            ' With no view attached, validation is skipped and the apply goes ahead.
            If _View Is Nothing OrElse ValidateView(_View) Then

                ' Must precede the callbacks, which are passed the shared rotation fields rather
                ' than the instance values.
                SaveSharedData()

                ' Each callback is given the rotations in Z, Y, X order.
                If (_LocalAxesType = eLocalAxesType.Standard) Then
                    CallBackDefinitions.AssignSolidLocalAxesStandard(SavedRotationAboutZ, SavedRotationAboutY, SavedRotationAboutX)
                ElseIf _LocalAxesType = eLocalAxesType.Advanced Then

                    'Check point object values in case they have changed
                    If SavedAxialVector.vectoption = 2 OrElse SavedPlaneVector.vectoption = 2 Then
                        GetPointObjects()

                        ' Joint validation is needed only for vectors using option 2, the
                        ' two-joint case; other options carry no joint index that is read.
                        If SavedAxialVector.vectoption = 2 Then
                            ' A joint index that fails CheckPointObjectIsValid is cleared to 0 in
                            ' the shared vector before sending; the summary then shows txtNone for
                            ' that joint.
                            If Not CheckPointObjectIsValid(SavedAxialVector.Point1) Then SavedAxialVector.Point1 = 0
                            If Not CheckPointObjectIsValid(SavedAxialVector.Point2) Then SavedAxialVector.Point2 = 0

                            ' The second summary line is refreshed because a joint index may have
                            ' just been cleared.
                            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, String)(Function(obj) obj.AxialVectTextLine2))
                        End If

                        If SavedPlaneVector.vectoption = 2 Then
                            If Not CheckPointObjectIsValid(SavedPlaneVector.Point1) Then SavedPlaneVector.Point1 = 0
                            If Not CheckPointObjectIsValid(SavedPlaneVector.Point2) Then SavedPlaneVector.Point2 = 0

                            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignSolidLocalAxesViewModel, String)(Function(obj) obj.PlaneVectTextLine2))
                        End If
                    End If

                    ' Sends the rotations together with the shared plane and both vector
                    ' specifications as they stand after the joint checks.
                    CallBackDefinitions.AssignSolidLocalAxesAdvanced(SavedRotationAboutZ, SavedRotationAboutY, SavedRotationAboutX, SavedPlane2, SavedAxialVector, SavedPlaneVector)

                ElseIf _LocalAxesType = eLocalAxesType.ResetToDefault Then
                    ' Reset takes no arguments; rotations and advanced settings are still saved,
                    ' but are not sent.
                    CallBackDefinitions.AssignSolidLocalAxesResetToDefault()
                End If

            End If

        End Sub

#End Region

#Region " Methods for setting fields from from other vm's "

        ''' <summary>
        ''' Returns True for the three rotation property names after handing them to
        ''' SetTextBoxDouble, and False for a null text box or any other name.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, ByVal propertyName As String) As Boolean
            If oneTextBox Is Nothing Then Return False

            ' Each rotation is paired with a field of S_SOLIDOBJECTS: X with c, Y with B and Z
            ' with a, along with its shared saved value and instance field.
            Dim outerType As Type = GetType(CSIMDIForm.SAP2000Form.S_SOLIDOBJECTS)

            Select Case propertyName
                Case "RotationAboutX"
                    Dim innerPropertyName As String = cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.S_SOLIDOBJECTS, Double)(Function(obj) obj.c)
                    SetTextBoxDouble(oneTextBox, propertyName, outerType, innerPropertyName, SavedRotationAboutX, _RotationAboutX)
                    Return True
                Case "RotationAboutY"
                    Dim innerPropertyName As String = cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.S_SOLIDOBJECTS, Double)(Function(obj) obj.B)
                    SetTextBoxDouble(oneTextBox, propertyName, outerType, innerPropertyName, SavedRotationAboutY, _RotationAboutY)
                    Return True
                Case "RotationAboutZ"
                    Dim innerPropertyName As String = cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.S_SOLIDOBJECTS, Double)(Function(obj) obj.a)
                    SetTextBoxDouble(oneTextBox, propertyName, outerType, innerPropertyName, SavedRotationAboutZ, _RotationAboutZ)
                    Return True
            End Select

            ' Reached for any property name other than the three rotations.
            Return False
        End Function

#End Region

#End Region

    End Class
End Namespace
