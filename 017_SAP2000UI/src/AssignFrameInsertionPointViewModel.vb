' View model for a dialog that assigns a frame insertion point to the selected frame objects: a
' cardinal point, mirroring about local axes 2 and 3, end-I and end-J offsets in a chosen
' coordinate system, and a stiffness transformation option. Construction restores the last applied
' choices from the shared fields, builds the cardinal point and coordinate system lists, creates
' the view and subscribes to coordinate system changes. Picking a coordinate system runs
' CSysWasChanged, which resolves the system index and relabels the three offset directions. Apply
' validates the view, copies the instance values into the shared fields, and sends those shared
' values to the AssignFrameInsertionPoint callback, so the next dialog opens with what was last
' applied.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase

Namespace SAP2000UI
    Public Class AssignFrameInsertionPointViewModel
        Inherits ViewModelBaseAssign

#Region " Private Fields "

        ''' <summary>
        ''' Numeric cardinal point (1 to 11) sent to the assign callback; it is kept in step with
        ''' _SelectedCardinalPointName by the property setter and by reset.
        ''' </summary>
        Private _CardinalPoint As eCardinalPoint
        Private _MirrorAbout2 As Boolean
        Private _MirrorAbout3 As Boolean
        ''' <summary>
        ''' Coordinate system index: -1 means the member's local axes, 1 is treated as global, and
        ''' any other positive value is a 1-based position in SAPData.CoordSystem.
        ''' </summary>
        Private _CSys As Integer
        Private _OffsetI1 As cValueDouble
        Private _OffsetI2 As cValueDouble
        Private _OffsetI3 As cValueDouble
        Private _OffsetJ1 As cValueDouble
        Private _OffsetJ2 As cValueDouble
        Private _OffsetJ3 As cValueDouble
        Private _DoNotTransformStiffness As Boolean

#End Region

#Region " Lists "

        Private _CardinalPointNameList As New List(Of String)
        ''' <summary>
        ''' Not filled anywhere in this class.
        ''' </summary>
        Private _CardinalPointIndexList As Integer()
        Private _SelectedCardinalPointName As String
        Private _CSysNameList As New List(Of String)
        ''' <summary>
        ''' Parallel to _CSysNameList after UpdateCSysNameList. Each entry holds the 1-based
        ''' position of that name among all systems, or 0 if the name is not a system name, as with
        ''' the Local entry.
        ''' </summary>
        Private _CSysIndexList As Integer()
        Private _SelectedCSysName As String
        ''' <summary>
        ''' Chooses which axis captions Dir1Text to Dir3Text return. It is set only in
        ''' CSysWasChanged.
        ''' </summary>
        Private _CSysType As eCSysType

#End Region

#Region " Local Text "

        ''' <summary>
        ''' Pseudo system name for member local axes. It is listed in the combo box alongside real
        ''' systems and compared case-insensitively to detect the local choice.
        ''' </summary>
        Private _LocalText As String

#End Region

#Region " Shared Data "

        ''' <summary>
        ''' Shared across every instance of this view model, so values applied in one dialog become
        ''' the start values of the next one. The defaults are Centroid, no mirroring, local axes
        ''' (-1), zero offsets, and transformation enabled.
        ''' </summary>
        Private Shared SavedCardinalPoint As eCardinalPoint = eCardinalPoint.Centroid
        Private Shared SavedMirrorAbout2 As Boolean = False
        Private Shared SavedMirrorAbout3 As Boolean = False
        Private Shared SavedCSys As Integer = -1
        Private Shared SavedOffsetI1 As Double = 0.0
        Private Shared SavedOffsetI2 As Double = 0.0
        Private Shared SavedOffsetI3 As Double = 0.0
        Private Shared SavedOffsetJ1 As Double = 0.0
        Private Shared SavedOffsetJ2 As Double = 0.0
        Private Shared SavedOffsetJ3 As Double = 0.0
        Private Shared SavedDoNotTransformStiffness As Boolean = False

#End Region

#Region " Constructors "

        ''' <summary>
        ''' The parameterless form uses eViewAction.NotSpecified; both constructors share
        ''' DoNewActions.
        ''' </summary>
        Public Sub New()
            MyBase.New(eViewAction.NotSpecified)

            Call DoNewActions()
        End Sub

        Public Sub New(viewAction As eViewAction)
            MyBase.New(viewAction)

            Call DoNewActions()
        End Sub

        Private Sub DoNewActions()

            ' Must be set first, because the csys fallback and CSysWasChanged compare against it.
            _LocalText = "Local"

            _CardinalPoint = SavedCardinalPoint
            _SelectedCardinalPointName = cEnumTypeConverter.GetEnumDescription(_CardinalPoint)
            _MirrorAbout2 = SavedMirrorAbout2
            _MirrorAbout3 = SavedMirrorAbout3
            _CSys = SavedCSys
            ' A saved system is reused only if its index is in range and the system still exists.
            ' For example, if SavedCSys is 3 but system 3 is no longer alive, the name stays empty
            ' and falls back to Local.
            If _CSys > 0 AndAlso _CSys <= SAPData.NumberCoordSystems AndAlso SAPData.CoordSystem(_CSys).alive Then
                _SelectedCSysName = SAPData.CoordSystem(_CSys).csname
            End If
            If _SelectedCSysName = "" Then _SelectedCSysName = _LocalText
            _DoNotTransformStiffness = SavedDoNotTransformStiffness


            ' The display order is grouped bottom, middle, top, then centroid and shear center.
            ' The strings are the enum descriptions, so the setter can turn a chosen string back
            ' into its number.
            _CardinalPointNameList = New List(Of String)
            _CardinalPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eCardinalPoint.BottomLeft))
            _CardinalPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eCardinalPoint.BottomCenter))
            _CardinalPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eCardinalPoint.BottomRight))
            _CardinalPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eCardinalPoint.MiddleLeft))
            _CardinalPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eCardinalPoint.MiddleCenter))
            _CardinalPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eCardinalPoint.MiddleRight))
            _CardinalPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eCardinalPoint.TopLeft))
            _CardinalPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eCardinalPoint.TopCenter))
            _CardinalPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eCardinalPoint.TopRight))
            _CardinalPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eCardinalPoint.Centroid))
            _CardinalPointNameList.Add(cEnumTypeConverter.GetEnumDescription(eCardinalPoint.ShearCenter))

            ' The shared coordinate system count and array go to the host callback before the
            ' selected name is resolved to an index and axis type.
            Call CallBackDefinitions.GetCoordSystems.Invoke(SAPData.NumberCoordSystems, SAPData.CoordSystem)
            Call CSysWasChanged()

            ' Repeats the range and alive check so the combo box is asked to select the restored
            ' system, or Local when it is gone.
            Dim CSysName As String = _LocalText
            If _CSys > 0 AndAlso _CSys <= SAPData.NumberCoordSystems AndAlso SAPData.CoordSystem(_CSys).alive Then
                CSysName = SAPData.CoordSystem(_CSys).csname
            End If

            ' Set Coordinate System combo box.
            Call UpdateCSysNameList(CSysName)

            ' The view is created only after every list and selection the bindings read has been
            ' set.
            Call CreateView(ViewEnum.AssignFrameInsertionPoint, Nothing)

            ' Later additions, deletions or renames of coordinate systems rebuild the combo box
            ' while keeping the current selection where possible.
            AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged

        End Sub

#End Region

#Region " Property setters and getters "

#Region " Cardinal Point "

        ''' <summary>
        ''' Each get builds a new copy, so a caller that edits the returned list does not change the
        ''' stored one.
        ''' </summary>
        Public ReadOnly Property CardinalPointNameList As List(Of String)
            Get
                Dim list As New List(Of String)
                For i = 0 To _CardinalPointNameList.Count - 1
                    list.Add(_CardinalPointNameList(i))
                Next
                Return list
            End Get
        End Property

        ''' <summary>
        ''' The setter converts the display string back to its enum number; for example "10
        ''' (Centroid)" yields 10. Only the field is updated, and no change notification is raised
        ''' here.
        ''' </summary>
        Public Property SelectedCardinalPointName() As String
            Get
                Return _SelectedCardinalPointName
            End Get
            Set(Value As String)
                _SelectedCardinalPointName = Value
                _CardinalPoint = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eCardinalPoint), _SelectedCardinalPointName)
            End Set
        End Property


        Public Property MirrorAbout2 As Boolean
            Get
                Return _MirrorAbout2
            End Get
            Set(value As Boolean)
                _MirrorAbout2 = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.MirrorAbout2))
            End Set
        End Property


        Public Property MirrorAbout3 As Boolean
            Get
                Return _MirrorAbout3
            End Get
            Set(value As Boolean)
                _MirrorAbout3 = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.MirrorAbout3))
            End Set
        End Property

#End Region

#Region " Coordinate System "

        ''' <summary>
        ''' Returns a fresh copy of the combo box entries on each read, like CardinalPointNameList.
        ''' </summary>
        Public ReadOnly Property CSysNameList As List(Of String)
            Get
                Dim list As New List(Of String)
                For i = 0 To _CSysNameList.Count - 1
                    list.Add(_CSysNameList(i))
                Next
                Return list
            End Get
        End Property

        ''' <summary>
        ''' Every new selection re-resolves _CSys and _CSysType and refreshes the direction
        ''' captions.
        ''' </summary>
        Public Property SelectedCSysName() As String
            Get
                Return _SelectedCSysName
            End Get
            Set(Value As String)
                _SelectedCSysName = Value
                Call CSysWasChanged()
            End Set
        End Property

#End Region

#Region " Offset I1 "

        ''' <summary>
        ''' The six offset properties hold cValueDouble objects rather than plain doubles.
        ''' SetTextBox links them to their text boxes, and their Value is read when saving.
        ''' </summary>
        Public Property OffsetI1 As cValueDouble
            Get
                Return _OffsetI1
            End Get
            Set(value As cValueDouble)
                _OffsetI1 = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameInsertionPointViewModel, cValueDouble)(Function(obj) obj.OffsetI1))
            End Set
        End Property

#End Region

#Region " Offset I2 "

        Public Property OffsetI2 As cValueDouble
            Get
                Return _OffsetI2
            End Get
            Set(value As cValueDouble)
                _OffsetI2 = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameInsertionPointViewModel, cValueDouble)(Function(obj) obj.OffsetI2))
            End Set
        End Property

#End Region

#Region " Offset I3 "

        Public Property OffsetI3 As cValueDouble
            Get
                Return _OffsetI3
            End Get
            Set(value As cValueDouble)
                _OffsetI3 = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameInsertionPointViewModel, cValueDouble)(Function(obj) obj.OffsetI3))
            End Set
        End Property

#End Region

#Region " Offset J1 "

        Public Property OffsetJ1 As cValueDouble
            Get
                Return _OffsetJ1
            End Get
            Set(value As cValueDouble)
                _OffsetJ1 = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameInsertionPointViewModel, cValueDouble)(Function(obj) obj.OffsetJ1))
            End Set
        End Property

#End Region

#Region " Offset J2 "

        Public Property OffsetJ2 As cValueDouble
            Get
                Return _OffsetJ2
            End Get
            Set(value As cValueDouble)
                _OffsetJ2 = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameInsertionPointViewModel, cValueDouble)(Function(obj) obj.OffsetJ2))
            End Set
        End Property

#End Region

#Region " Offset J3 "

        Public Property OffsetJ3 As cValueDouble
            Get
                Return _OffsetJ3
            End Get
            Set(value As cValueDouble)
                _OffsetJ3 = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of AssignFrameInsertionPointViewModel, cValueDouble)(Function(obj) obj.OffsetJ3))
            End Set
        End Property

#End Region

#Region " DoNotTransformStiffnes "

        Public Property DoNotTransformStiffness As Boolean
            Get
                Return _DoNotTransformStiffness
            End Get
            Set(value As Boolean)
                _DoNotTransformStiffness = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.DoNotTransformStiffness))
            End Set
        End Property

#End Region

#End Region

#Region " Translations "

        ''' <summary>
        ''' Key under which this dialog's translations are grouped. Each txt property below asks
        ''' GetTranslation for its English text.
        ''' </summary>
        Public Overrides ReadOnly Property TranslationKey As String
            Get
                Return "AssignFrameInsertionPoint"
            End Get
        End Property

        Public ReadOnly Property txtAssignFrameInsertionPoint As String
            Get
                Return GetTranslation("Assign Frame Insertion Point")
            End Get
        End Property

        Public ReadOnly Property txtCardinalPoint As String
            Get
                Return GetTranslation("Cardinal Point")
            End Get
        End Property

        Public ReadOnly Property txtMirroraboutLocal2Axis As String
            Get
                Return GetTranslation("Mirror about Local 2 Axis")
            End Get
        End Property

        Public ReadOnly Property txtMirroraboutLocal3Axis As String
            Get
                Return GetTranslation("Mirror about Local 3 Axis")
            End Get
        End Property

        Public ReadOnly Property txtFrameJointOffsetstoCardinalPoint As String
            Get
                Return GetTranslation("Frame Joint Offsets to Cardinal Point")
            End Get
        End Property

        Public ReadOnly Property txtEndI As String
            Get
                Return GetTranslation("End-I")
            End Get
        End Property

        Public ReadOnly Property txtEndJ As String
            Get
                Return GetTranslation("End-J")
            End Get
        End Property

        Public ReadOnly Property txtStiffnessTransformation As String
            Get
                Return GetTranslation("Stiffness Transformation")
            End Get
        End Property

        Public ReadOnly Property txtDoNotTransformFrameStiffnessforOffsetsfromCentroid As String
            Get
                Return GetTranslation("Do Not Transform Frame Stiffness for Offsets from Centroid")
            End Get
        End Property

        ''' <summary>
        ''' Caption for the first offset direction. Local gives "Local 1", global gives "Global X",
        ''' and any other system gets an untranslated "X". Dir2Text and Dir3Text follow the same
        ''' pattern for Y and Z.
        ''' </summary>
        Public ReadOnly Property Dir1Text As String
            Get
                Select Case _CSysType
                    Case eCSysType.IsLocal
                        Return GetTranslation("Local 1")
                    Case eCSysType.IsGlobal
                        Return GetTranslation("Global X")
                    Case Else
                        Return "X"
                End Select
            End Get
        End Property

        Public ReadOnly Property Dir2Text As String
            Get
                Select Case _CSysType
                    Case eCSysType.IsLocal
                        Return GetTranslation("Local 2")
                    Case eCSysType.IsGlobal
                        Return GetTranslation("Global Y")
                    Case Else
                        Return "Y"
                End Select
            End Get
        End Property

        Public ReadOnly Property Dir3Text As String
            Get
                Select Case _CSysType
                    Case eCSysType.IsLocal
                        Return GetTranslation("Local 3")
                    Case eCSysType.IsGlobal
                        Return GetTranslation("Global Z")
                    Case Else
                        Return "Z"
                End Select
            End Get
        End Property

#End Region

#Region " Help Topics "

        ''' <summary>
        ''' Help topics opened for this dialog in the two host applications.
        ''' </summary>
        Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
            Get
                Return eSAP2000HelpTopic.AssignFrameInsertionPoint
            End Get
        End Property

        Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
            Get
                Return eZENLELIXBridgeHelpTopic.AssignFrameInsertionPoint
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Passes each offset object to OnPropertyChanged so the displayed offsets are refreshed
        ''' after a unit change.
        ''' </summary>
        Protected Overrides Sub UnitsWereChanged()
            OnPropertyChanged(OffsetI1)
            OnPropertyChanged(OffsetI2)
            OnPropertyChanged(OffsetI3)
            OnPropertyChanged(OffsetJ1)
            OnPropertyChanged(OffsetJ2)
            OnPropertyChanged(OffsetJ3)
        End Sub

        ''' <summary>
        ''' Turns _SelectedCSysName into an index. A case-insensitive match with "Local" gives -1;
        ''' any other name is looked up through the GetIndex callback. Index -1 maps to local axes,
        ''' 1 to global, and anything else to other. The three caption notifications then let the
        ''' view relabel its offset columns.
        ''' </summary>
        Private Sub CSysWasChanged()
            If modGlobal.StrCompX(_SelectedCSysName, _LocalText, CompareMethod.Text) = 0 Then
                _CSys = -1 ' Local 
            Else
                _CSys = CallBackDefinitions.GetIndex.Invoke("CoordSystem", SAPData.NumberCoordSystems, _SelectedCSysName)
            End If
            Select Case _CSys
                Case -1
                    _CSysType = eCSysType.IsLocal
                Case 1
                    _CSysType = eCSysType.IsGlobal
                Case Else
                    _CSysType = eCSysType.IsOther
            End Select

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.Dir1Text))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.Dir2Text))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.Dir3Text))
        End Sub

        ''' <summary>
        ''' Event handler: rebuilds the list and tries to keep the current selection.
        ''' </summary>
        Private Sub CoordSystemsChanged()
            Call UpdateCSysNameList(_SelectedCSysName)
        End Sub

        ''' <summary>
        ''' Rebuilds the combo box entries and the index list from the current coordinate systems,
        ''' then re-resolves the selection. With no argument, selection falls to the first sorted
        ''' entry.
        ''' </summary>
        Private Sub UpdateCSysNameList(Optional desiredSelectedName As String = "")

            ' Holds every system name, alive or not, in SAPData order, so IndexOf plus 1 gives the
            ' 1-based SAPData position. For example, a name stored at CoordSystem(3) sits at list
            ' index 2 and is stored as 3.
            Dim ArrayOfAllCSysNames As New List(Of String)

            ' Set Coordinate System combo box.
            _CSysNameList.Clear()
            Call CallBackDefinitions.GetCoordSystems.Invoke(SAPData.NumberCoordSystems, SAPData.CoordSystem)
            ' The Local entry is added before sorting, so the list has at least one entry, though
            ' Local need not stay first.
            _CSysNameList.Add(_LocalText)
            For i = 1 To SAPData.NumberCoordSystems
                ArrayOfAllCSysNames.Add(SAPData.CoordSystem(i).csname)
                ' Only systems still alive are offered for selection, but dead ones still occupy
                ' positions in ArrayOfAllCSysNames so the indexes stay aligned.
                If SAPData.CoordSystem(i).alive Then
                    _CSysNameList.Add(SAPData.CoordSystem(i).csname)
                End If
            Next
            ' The index list is built after sorting, so each index matches the sorted position of
            ' its name.
            fFormBaseZero.SortListBoxLabels(_CSysNameList)
            If _CSysNameList.Count > 0 Then
                ReDim _CSysIndexList(0 To _CSysNameList.Count - 1)
                For i = 0 To _CSysNameList.Count - 1
                    _CSysIndexList(i) = ArrayOfAllCSysNames.IndexOf(_CSysNameList(i)) + 1
                Next i
            Else
                ReDim _CSysIndexList(0 To 0)
            End If


            If _CSysNameList.Count > 0 Then
                ' If the desired name is no longer present, the selection falls to the first entry
                ' after sorting. _CSys and the axis labels are then recomputed from the selected
                ' name.
                If desiredSelectedName <> "" AndAlso _CSysNameList.Contains(desiredSelectedName) Then
                    _SelectedCSysName = desiredSelectedName
                Else
                    _SelectedCSysName = _CSysNameList(0)
                End If
                ' Resolves _CSys and the captions from whichever name was just selected.
                Call CSysWasChanged()
            Else
                _SelectedCSysName = Nothing
            End If

            ' Notifies both the selection and the list, so the view refreshes its items and its
            ' selected item together.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.SelectedCSysName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.CSysNameList))

        End Sub

        ''' <summary>
        ''' The base class is given the number of selected frame objects.
        ''' </summary>
        Protected Overrides Function NumberSelectedObjects() As Integer
            Return SAPData.NumberSelectedFrameObjects
        End Function

#Region " Commands "

#Region "-- Apply Commnad --"

        ''' <summary>
        ''' Apply is enabled only while the model is unlocked and at least one frame object is
        ''' selected.
        ''' </summary>
        Public Class AssignCommandDelegate
            Inherits DelegateCommand

            Public Sub New(action As Action)
                MyBase.New(action)
            End Sub

            Public Overrides Function CanExecute(parameter As Object) As Boolean
                Return ModelIsUnlockedShared AndAlso SAPData.NumberSelectedFrameObjects > 0
            End Function

        End Class

        ''' <summary>
        ''' Each read returns a new command instance wrapping Apply.
        ''' </summary>
        Public ReadOnly Property ApplyCommand As AssignCommandDelegate
            Get
                Return New AssignCommandDelegate(Sub() Apply())
            End Get
        End Property

#End Region

#Region "-- ResetToDefaultVallues --"

        ''' <summary>
        ''' Bound to the dialog's reset action. It changes only this instance; the shared saved
        ''' values keep their last applied state.
        ''' </summary>
        Public ReadOnly Property ResetFormToDefaultValuesCommand As DelegateCommand
            Get
                Return New DelegateCommand(AddressOf ResetFormToDefaultValues)
            End Get
        End Property

#End Region

#End Region

#Region " Methods "

        ''' <summary>
        ''' Restores the defaults: centroid, no mirroring, local axes, zero offsets and
        ''' transformation on. CSysWasChanged runs only when the selection is not already Local,
        ''' because otherwise _CSys and the captions already match. Every affected property is then
        ''' notified so the view redraws.
        ''' </summary>
        Private Sub ResetFormToDefaultValues()
            _CardinalPoint = eCardinalPoint.Centroid
            _SelectedCardinalPointName = cEnumTypeConverter.GetEnumDescription(_CardinalPoint)
            _MirrorAbout2 = False
            _MirrorAbout3 = False
            If modGlobal.StrCompX(_SelectedCSysName, _LocalText, CompareMethod.Text) <> 0 Then
                _SelectedCSysName = _LocalText
                Call CSysWasChanged()
            End If
            ' The existing offset objects are updated in place rather than replaced.
            _OffsetI1.Value = 0.0
            _OffsetI2.Value = 0.0
            _OffsetI3.Value = 0.0
            _OffsetJ1.Value = 0.0
            _OffsetJ2.Value = 0.0
            _OffsetJ3.Value = 0.0
            _DoNotTransformStiffness = False
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.SelectedCardinalPointName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.MirrorAbout2))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.MirrorAbout3))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.OffsetI1))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.OffsetI2))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.OffsetI3))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.OffsetJ1))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.OffsetJ2))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.OffsetJ3))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.DoNotTransformStiffness))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.SelectedCSysName))
        End Sub

        ''' <summary>
        ''' Copies the instance state into the shared fields; Apply reads these fields when it calls
        ''' the host.
        ''' </summary>
        Protected Overrides Sub SaveSharedData()

            SavedCardinalPoint = _CardinalPoint
            SavedMirrorAbout2 = _MirrorAbout2
            SavedMirrorAbout3 = _MirrorAbout3
            SavedCSys = _CSys
            SavedOffsetI1 = _OffsetI1.Value
            SavedOffsetI2 = _OffsetI2.Value
            SavedOffsetI3 = _OffsetI3.Value
            SavedOffsetJ1 = _OffsetJ1.Value
            SavedOffsetJ2 = _OffsetJ2.Value
            SavedOffsetJ3 = _OffsetJ3.Value
            SavedDoNotTransformStiffness = _DoNotTransformStiffness

        End Sub

        ''' <summary>
        ''' Because ApplyCommand builds a new command on each read, the property notification makes
        ''' bindings fetch a fresh command and re-evaluate CanExecute.
        ''' </summary>
        Protected Overrides Sub UpdateApply()
            ApplyCommand.RaiseCanExecuteChanged()
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Function(obj As AssignFrameInsertionPointViewModel) obj.ApplyCommand))
        End Sub

        Protected Overloads Overrides Sub Apply(Optional fromOK As Boolean = False)

            ' With no view attached, validation is skipped. Otherwise nothing is saved or applied
            ' unless the view validates.
            If IsNothing(_View) OrElse ValidateView(_View) Then
                ' Must run before the callback, because every argument below is read from the
                ' shared fields.
                Call SaveSharedData()

                ' The cardinal point goes as its number (for example ShearCenter as 11), and the
                ' stiffness flag is inverted: a checked "Do Not Transform" box (True) sends False.
                CallBackDefinitions.AssignFrameInsertionPoint.Invoke(CInt(SavedCardinalPoint), SavedMirrorAbout2, SavedMirrorAbout3, Not (SavedDoNotTransformStiffness), SavedCSys, SavedOffsetI1, SavedOffsetI2, SavedOffsetI3, SavedOffsetJ1, SavedOffsetJ2, SavedOffsetJ3)

            End If
        End Sub

        ''' <summary>
        ''' Connects an offset text box to its property. SetTextBoxDouble receives the shared saved
        ''' value and the instance field. The return is True for the six offset names, and False for
        ''' a missing text box or any other property name.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean

            If IsNothing(oneTextBox) Then
                Return False
            End If

            ' The type and the name of its P property are passed unchanged to SetTextBoxDouble for
            ' every offset.
            Dim FormTYPE As Type = GetType(CSIMDIForm.SAP2000Form.TYFOffset)
            Dim TName As String = cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.TYFOffset, Double(,))(Function(obj) obj.P)
            Select Case propertyName
                Case "OffsetI1"
                    Call SetTextBoxDouble(oneTextBox, propertyName, FormTYPE, TName, SavedOffsetI1, _OffsetI1)
                    Return True

                Case "OffsetI2"
                    Call SetTextBoxDouble(oneTextBox, propertyName, FormTYPE, TName, SavedOffsetI2, _OffsetI2)
                    Return True

                Case "OffsetI3"
                    Call SetTextBoxDouble(oneTextBox, propertyName, FormTYPE, TName, SavedOffsetI3, _OffsetI3)
                    Return True

                Case "OffsetJ1"
                    Call SetTextBoxDouble(oneTextBox, propertyName, FormTYPE, TName, SavedOffsetJ1, _OffsetJ1)
                    Return True

                Case "OffsetJ2"
                    Call SetTextBoxDouble(oneTextBox, propertyName, FormTYPE, TName, SavedOffsetJ2, _OffsetJ2)
                    Return True

                Case "OffsetJ3"
                    Call SetTextBoxDouble(oneTextBox, propertyName, FormTYPE, TName, SavedOffsetJ3, _OffsetJ3)
                    Return True


                Case Else
                    Return False
            End Select

        End Function

#End Region

#Region " Enums & Attributes "

        ''' <summary>
        ''' Axis labelling mode chosen from _CSys by CSysWasChanged.
        ''' </summary>
        Public Enum eCSysType
            IsLocal = 1
            IsGlobal = 2
            IsOther = 3
        End Enum

        ''' <summary>
        ''' Values are the numbers sent to the host. Each description is both the combo box text and
        ''' the key the setter maps back to a value, so editing a description changes both.
        ''' </summary>
        Public Enum eCardinalPoint
            <cDescription("1  (Bottom Left)")>
            BottomLeft = 1
            <cDescription("2  (Bottom Center)")>
            BottomCenter = 2
            <cDescription("3  (Bottom Right)")>
            BottomRight = 3
            <cDescription("4  (Middle Left)")>
            MiddleLeft = 4
            <cDescription("5  (Middle Center)")>
            MiddleCenter = 5
            <cDescription("6  (Middle Right)")>
            MiddleRight = 6
            <cDescription("7  (Top Left)")>
            TopLeft = 7
            <cDescription("8  (Top Center)")>
            TopCenter = 8
            <cDescription("9  (Top Right)")>
            TopRight = 9
            <cDescription("10  (Centroid)")>
            Centroid = 10
            <cDescription("11  (Shear Center)")>
            ShearCenter = 11
        End Enum

        ''' <summary>
        ''' Description attribute used on eCardinalPoint. It reports this view model as its type to
        ''' the base attribute class.
        ''' </summary>
        Public Class cDescriptionAttribute
            Inherits cDescriptionAttributeBase

            Public Sub New(ByVal Description As String)
                MyBase.New(Description)

            End Sub

            Protected Overrides ReadOnly Property MyType() As Type
                Get
                    Return GetType(AssignFrameInsertionPointViewModel)
                End Get
            End Property

        End Class

#End Region

    End Class

End Namespace
