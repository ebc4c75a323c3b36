' Backs a modal dialog that edits one bridge layout line: its name, coordinate system, global
' X/Y/Z, initial station, bearing and grade, with plan and elevation preview images. The
' constructor needs a LayoutLinesViewModel parent. It loads the alive coordinate systems from
' SAPData through a callback, refreshes the line's station points and then creates the view.
' SetTextBox ties each text box to a layout field and to a cValue backing field. The
' CoordinateSystem, InitialBearing and InitialGrade setters write straight into the held layout
' line, refill its station points and raise change notices for both images, which modBridge
' redraws on every read. OK copies every edited value back only when validation passes and the
' name is not a duplicate, and the horizontal and vertical sub-dialogs work on clones that replace
' the held line when accepted.
Imports System.Windows.Media
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI

#Region " LayoutLineDataView ViewModel "

    ''' <summary>
    ''' Holds one layout line in _OneLayoutLine plus cValue fields for the text boxes, so a value
    ''' can live in two places until OK copies the fields into the line.
    ''' </summary>
    Public Class LayoutLineDataViewModel
        Inherits ViewModelBase

#Region " LayoutLineDataView Command Delegate Class "

        ''' <summary>
        ''' CanExecute always returns True, so the horizontal layout button is never disabled;
        ''' HorizontalLayoutCommand wires it to ShowHorizontalLayout.
        ''' </summary>
        Public Class ShowHorizontalLayoutCommandDelegate
            Inherits DelegateCommand

            Public Sub New(ByVal action As System.Action)
                MyBase.New(action)
            End Sub

            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
                Return True
            End Function
        End Class

        ''' <summary>
        ''' CanExecute always returns True; VerticalLayoutCommand wires it to ShowVerticalLayout.
        ''' </summary>
        Public Class ShowVerticalLayoutCommandDelegate
            Inherits DelegateCommand

            Public Sub New(ByVal action As System.Action)
                MyBase.New(action)
            End Sub

            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
                Return True
            End Function
        End Class

        ''' <summary>
        ''' CanExecute returns the shared ModelIsUnlockedShared flag, so any command of this type is
        ''' disabled whenever that flag is False.
        ''' </summary>
        Public Class ModifyStationsCommandDelegate
            Inherits DelegateCommand

            Public Sub New(ByVal action As System.Action)
                MyBase.New(action)
            End Sub

            Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
                Return ModelIsUnlockedShared
            End Function
        End Class

#End Region

#Region " Text Contants "

        ''' <summary>
        ''' Fixed key for this view model; every txt property below fetches its label through
        ''' GetTranslation.
        ''' </summary>
        Public Overrides ReadOnly Property TranslationKey() As String
            Get
                Return "LayoutLineData"
            End Get
        End Property

        Public ReadOnly Property txtLayoutLineData() As String
            Get
                Return GetTranslation("Layout Line Data")
            End Get
        End Property

        Public ReadOnly Property txtGeneral() As String
            Get
                Return GetTranslation("General")
            End Get
        End Property

        Public ReadOnly Property txtName() As String
            Get
                Return GetTranslation("Name")
            End Get
        End Property

        Public ReadOnly Property txtCoordinateSystem() As String
            Get
                Return GetTranslation("Coordinate System")
            End Get
        End Property

        Public ReadOnly Property txtLayout() As String
            Get
                Return GetTranslation("Layout")
            End Get
        End Property

        Public ReadOnly Property txtHorizontalLayoutData() As String
            Get
                Return GetTranslation("Horizontal Layout Data...")
            End Get
        End Property

        Public ReadOnly Property txtVerticalLayoutData() As String
            Get
                Return GetTranslation("Vertical Layout Data...")
            End Get
        End Property

        Public ReadOnly Property txtModifyStations() As String
            Get
                Return GetTranslation("Modify Stations...")
            End Get
        End Property

        Public ReadOnly Property txtInitialStationData() As String
            Get
                Return GetTranslation("Initial Station Data")
            End Get
        End Property

        ''' <summary>
        ''' Builds the label from the system name, a space and the translated axis letter. For
        ''' example, an entry with Index 3 and Name "LOCAL1" and CoordinateSystem = 3 gives "LOCAL1
        ''' X" when "X" translates to itself. Find returns Nothing when no listed (alive) system has
        ''' that index, so these labels depend on CoordinateSystem always naming a listed system.
        ''' </summary>
        Public ReadOnly Property txtXCoordinate() As String
            Get
                ' CoordinateSystem holds a 1-based system number. The label is taken from the
                ' list entry whose CoordSys.Index matches that number.
                Return _CoordinateSystems.Find(Function(c As CoordSys) c.Index = _CoordinateSystem).Name & Space(1) & GetTranslation("X")
            End Get
        End Property

        ''' <summary>
        ''' Same lookup as txtXCoordinate for the Y axis; the CoordinateSystem setter raises a
        ''' change notice for all three labels.
        ''' </summary>
        Public ReadOnly Property txtYCoordinate() As String
            Get
                Return _CoordinateSystems.Find(Function(c As CoordSys) c.Index = _CoordinateSystem).Name & Space(1) & GetTranslation("Y")
            End Get
        End Property

        ''' <summary>
        ''' Same lookup for the Z axis.
        ''' </summary>
        Public ReadOnly Property txtZCoordinate() As String
            Get
                Return _CoordinateSystems.Find(Function(c As CoordSys) c.Index = _CoordinateSystem).Name & Space(1) & GetTranslation("Z")
            End Get
        End Property

        Public ReadOnly Property txtInitialStation() As String
            Get
                Return GetTranslation("Initial Station")
            End Get
        End Property

        Public ReadOnly Property txtInitialBearing() As String
            Get
                Return GetTranslation("Initial Bearing")
            End Get
        End Property

        Public ReadOnly Property txtInitialGrade() As String
            Get
                Return GetTranslation("Initial Grade")
            End Get
        End Property

        Public ReadOnly Property txtLayoutView() As String
            Get
                Return GetTranslation("Layout View")
            End Get
        End Property

        Public ReadOnly Property txtPlanView() As String
            Get
                Return GetTranslation("Plan View: X-Y Projection")
            End Get
        End Property

        Public ReadOnly Property txtElevationView() As String
            Get
                Return GetTranslation("Developed Elevation View: Along Layout Line")
            End Get
        End Property

        Public ReadOnly Property txtStation() As String
            Get
                Return GetTranslation("Station")
            End Get
        End Property

        Public ReadOnly Property txtBearing() As String
            Get
                Return GetTranslation("Bearing")
            End Get
        End Property

        Public ReadOnly Property txtRadius() As String
            Get
                Return GetTranslation("Radius")
            End Get
        End Property

        Public ReadOnly Property txtGrade() As String
            Get
                Return GetTranslation("Grade")
            End Get
        End Property

        Public ReadOnly Property txtGlobalX() As String
            Get
                Return GetTranslation("Global X")
            End Get
        End Property

        Public ReadOnly Property txtGlobalY() As String
            Get
                Return GetTranslation("Global Y")
            End Get
        End Property

        Public ReadOnly Property txtGlobalZ() As String
            Get
                Return GetTranslation("Global Z")
            End Get
        End Property

        Public ReadOnly Property txtOK() As String
            Get
                Return GetTranslation("OK")
            End Get
        End Property

        Public ReadOnly Property txtCancel() As String
            Get
                Return GetTranslation("Cancel")
            End Get
        End Property

#End Region

#Region " CoordSystem Class "

        ''' <summary>
        ''' One entry per alive coordinate system. Index is the 1-based position in
        ''' SAPData.CoordSystem, not the position in this list, and it is what CoordinateSystem
        ''' stores.
        ''' </summary>
        Public Class CoordSys
            Public Sub New()
            End Sub

            Public Property Index() As Integer
            Public Property Name() As String
        End Class

#End Region

#Region " Properties "

        ''' <summary>
        ''' The layout line being edited. The three setters above and OK write into it, and
        ''' ShowHorizontalLayout and ShowVerticalLayout replace it with an accepted clone. Both
        ''' preview images are drawn from it.
        ''' </summary>
        Private _OneLayoutLine As CSIMDIForm.SAP2000Form.S_BridgeLayout
        Public ReadOnly Property OneLayoutLine() As CSIMDIForm.SAP2000Form.S_BridgeLayout
            Get
                Return _OneLayoutLine
            End Get
        End Property

        ''' <summary>
        ''' Backing field for the name text box; OK checks its Value with the parent's DuplicateName
        ''' before anything is written.
        ''' </summary>
        Private _Name As cValueString
        Public Property Name() As cValueString
            Get
                Return _Name
            End Get
            Set(ByVal value As cValueString)
                _Name = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, cValueString)(Function(obj As LayoutLineDataViewModel) obj.Name))
            End Set
        End Property

        ''' <summary>
        ''' Filled once in the constructor, in ascending SAPData index order; nothing here removes
        ''' entries.
        ''' </summary>
        Private _CoordinateSystems As List(Of CoordSys) = New List(Of CoordSys)
        Public ReadOnly Property CoordinateSystems() As List(Of CoordSys)
            Get
                Return _CoordinateSystems
            End Get
        End Property

        ''' <summary>
        ''' A 1-based SAPData coordinate system number. The constructor sets it from the line's csys
        ''' directly, so the setter's side effects don't run during construction.
        ''' </summary>
        Private _CoordinateSystem As Integer
        Public Property CoordinateSystem() As Integer
            Get
                Return _CoordinateSystem
            End Get
            Set(ByVal value As Integer)
                ' The order matters. The axis labels are notified first, and csys is written into
                ' the layout line before FillLayoutLineStationsPoints, so the stations are
                ' recomputed in the new system. Only after that are the images notified, so they
                ' draw the refreshed points and not the old ones.
                _CoordinateSystem = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, Integer)(Function(obj As LayoutLineDataViewModel) obj.CoordinateSystem))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, String)(Function(obj As LayoutLineDataViewModel) obj.txtXCoordinate))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, String)(Function(obj As LayoutLineDataViewModel) obj.txtYCoordinate))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, String)(Function(obj As LayoutLineDataViewModel) obj.txtZCoordinate))
                _OneLayoutLine.csys = value
                CallBackDefinitions.FillLayoutLineStationsPoints.Invoke(_OneLayoutLine)
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, DrawingImage)(Function(obj As LayoutLineDataViewModel) obj.HorizontalCurveImage))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, DrawingImage)(Function(obj As LayoutLineDataViewModel) obj.VerticalCurveImage))
            End Set
        End Property

        ''' <summary>
        ''' GlobalX, GlobalY and GlobalZ setters don't touch the layout line; OK copies their values
        ''' into gx, gy and gz, so the preview images don't reflect them before then.
        ''' </summary>
        Private _GlobalX As cValueDouble
        Public Property GlobalX() As cValueDouble
            Get
                Return _GlobalX
            End Get
            Set(ByVal value As cValueDouble)
                _GlobalX = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, cValueDouble)(Function(obj As LayoutLineDataViewModel) obj.GlobalX))
            End Set
        End Property

        Private _GlobalY As cValueDouble
        Public Property GlobalY() As cValueDouble
            Get
                Return _GlobalY
            End Get
            Set(ByVal value As cValueDouble)
                _GlobalY = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, cValueDouble)(Function(obj As LayoutLineDataViewModel) obj.GlobalY))
            End Set
        End Property

        Private _GlobalZ As cValueDouble
        Public Property GlobalZ() As cValueDouble
            Get
                Return _GlobalZ
            End Get
            Set(ByVal value As cValueDouble)
                _GlobalZ = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, cValueDouble)(Function(obj As LayoutLineDataViewModel) obj.GlobalZ))
            End Set
        End Property

        ''' <summary>
        ''' The initial station is stored as EndStation of HorizLayout(1). This setter doesn't write
        ''' it through; only OK copies it into the line.
        ''' </summary>
        Private _InitialStation As cValueDouble
        Public Property InitialStation() As cValueDouble
            Get
                Return _InitialStation
            End Get
            Set(ByVal value As cValueDouble)
                _InitialStation = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, cValueDouble)(Function(obj As LayoutLineDataViewModel) obj.InitialStation))
            End Set
        End Property

        Private _InitialBearing As cValueString
        ''' <summary>
        ''' The bearing is kept as a string and stored in HorizLayout(1).EndBearing, the element
        ''' whose end values give the start of the line.
        ''' </summary>
        Public Property InitialBearing() As cValueString
            Get
                Return _InitialBearing
            End Get
            Set(ByVal value As cValueString)
                _InitialBearing = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, cValueString)(Function(obj As LayoutLineDataViewModel) obj.InitialBearing))
                'Need to change the end bearing for this geometry element to be the initial bearing.
                _OneLayoutLine.HorizLayout(1).EndBearing = value.Value
                ' The refill runs after the bearing is written, so the station points and both
                ' images follow the new starting direction.
                CallBackDefinitions.FillLayoutLineStationsPoints.Invoke(_OneLayoutLine)
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, DrawingImage)(Function(obj As LayoutLineDataViewModel) obj.HorizontalCurveImage))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, DrawingImage)(Function(obj As LayoutLineDataViewModel) obj.VerticalCurveImage))
            End Set
        End Property

        Private _InitialGrade As cValueDouble
        ''' <summary>
        ''' The initial grade is stored as EndGrade of VertLayout(1), the first vertical element, in
        ''' the same way the bearing uses HorizLayout(1).
        ''' </summary>
        Public Property InitialGrade() As cValueDouble
            Get
                Return _InitialGrade
            End Get
            Set(ByVal value As cValueDouble)
                _InitialGrade = value
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, cValueDouble)(Function(obj As LayoutLineDataViewModel) obj.InitialGrade))
                'Need to change the end grade in the geometry for this element to be the initial grade
                _OneLayoutLine.VertLayout(1).EndGrade = value.Value
                ' The refill runs after the grade is written, so the elevation preview draws the
                ' new starting slope when its change notice fires.
                CallBackDefinitions.FillLayoutLineStationsPoints.Invoke(_OneLayoutLine)
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, DrawingImage)(Function(obj As LayoutLineDataViewModel) obj.HorizontalCurveImage))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, DrawingImage)(Function(obj As LayoutLineDataViewModel) obj.VerticalCurveImage))
            End Set
        End Property

        ''' <summary>
        ''' Rebuilt from the current _OneLayoutLine on each read with no caching, so raising
        ''' PropertyChanged for it is what redraws the plan preview.
        ''' </summary>
        Public ReadOnly Property HorizontalCurveImage() As DrawingImage
            Get
                Return modBridge.GetLayoutLineHorizontalImage(_OneLayoutLine, 450, 250, False, 0, 0)
            End Get
        End Property

        ''' <summary>
        ''' Also rebuilt on each read; every setter or sub-dialog that changes the line notifies it
        ''' together with HorizontalCurveImage.
        ''' </summary>
        Public ReadOnly Property VerticalCurveImage() As DrawingImage
            Get
                Return modBridge.GetLayoutLineVerticalImage(_OneLayoutLine, 450, 100, False, 0, 0)
            End Get
        End Property

#End Region

#Region " Constructor "

        ''' <summary>
        ''' Default resolves to DefaultViewAction (Modal) and Modeless is turned into Modal; other
        ''' actions such as Addnew pass through unchanged and are later checked by the sub-dialog
        ''' methods. A Nothing parent throws cException before the layout line is stored.
        ''' </summary>
        Public Sub New(ByRef parent As LayoutLinesViewModel, ByRef oneLayoutLine As CSIMDIForm.SAP2000Form.S_BridgeLayout, Optional ByVal viewAction As eViewAction = eViewAction.Default)
            If viewAction = eViewAction.Default Then
                viewAction = DefaultViewAction()
            End If
            If viewAction = eViewAction.Modeless Then
                viewAction = eViewAction.Modal
            End If
            _ActualViewAction = viewAction
            _Parent = parent
            If _Parent Is Nothing OrElse Not TypeOf _Parent Is LayoutLinesViewModel Then
                Throw New cException("Parent must be specified and must be of type LayoutLinesViewModel!")
            End If

            _OneLayoutLine = oneLayoutLine

            ' The callback fills SAPData's count and array, and the loop treats that array as
            ' 1-based. Systems that are not alive are skipped, so indices can have gaps; for
            ' example, if only systems 1 and 3 are alive, the list holds Index 1 and Index 3.
            CallBackDefinitions.GetCoordSystems.Invoke(SAPData.NumberCoordSystems, SAPData.CoordSystem)
            For i As Integer = 1 To SAPData.NumberCoordSystems
                If SAPData.CoordSystem(i).alive Then
                    _CoordinateSystems.Add(New CoordSys With {.Index = i, .Name = SAPData.CoordSystem(i).csname})
                End If
            Next

            ' The field is assigned directly and the station fill is called once here, because the
            ' setter would also raise change notices before any view exists.
            _CoordinateSystem = _OneLayoutLine.csys
            CallBackDefinitions.FillLayoutLineStationsPoints.Invoke(_OneLayoutLine)

            ' Runs last, so the coordinate list, selection and station points are ready before the
            ' view binds; the parent's view is passed in.
            CreateView(ViewEnum.LayoutLineData, _Parent.View)
        End Sub

#End Region

#Region " View Action "

        ''' <summary>
        ''' Resolves eViewAction.Default to a modal dialog for this view model.
        ''' </summary>
        Protected Overrides Function DefaultViewAction() As eViewAction
            Return eViewAction.Modal
        End Function

#End Region

#Region " Show View "


#End Region

#Region " View Commands "

        ''' <summary>
        ''' Validation failures in this dialog use the text box message variant with only an OK
        ''' button.
        ''' </summary>
        Protected Overrides Sub ShowViewValidationErrorMessage()
            Validation.ShowValidationErrorMessageForTextBoxOKOnly()
        End Sub

        ''' <summary>
        ''' When no view exists, validation is skipped. A duplicate name (checked with True as the
        ''' second argument) leaves the line unchanged, keeps ViewCancelled as it was and leaves the
        ''' view open. On success every field is written again, including the coordinate system,
        ''' bearing and grade that the setters already wrote, and the station and global coordinates
        ''' that only get written here.
        ''' </summary>
        Protected Overrides Sub OK()
            If _View Is Nothing OrElse ValidateView(_View) Then
                'Ok pressed
                If Not CType(_Parent, LayoutLinesViewModel).DuplicateName(_Name.Value, True) Then
                    _OneLayoutLine.name = _Name.Value
                    _OneLayoutLine.csys = _CoordinateSystem
                    _OneLayoutLine.gx = _GlobalX.Value
                    _OneLayoutLine.gy = _GlobalY.Value
                    _OneLayoutLine.gz = _GlobalZ.Value
                    _OneLayoutLine.HorizLayout(1).EndStation = _InitialStation.Value
                    _OneLayoutLine.HorizLayout(1).EndBearing = _InitialBearing.Value
                    _OneLayoutLine.VertLayout(1).EndGrade = _InitialGrade.Value
                    ViewCancelled = False
                    If Not (_View Is Nothing) Then
                        _View.Close()
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Returns a new command instance on each read, bound to ShowHorizontalLayout.
        ''' </summary>
        Public ReadOnly Property HorizontalLayoutCommand() As ShowHorizontalLayoutCommandDelegate
            Get
                Return New ShowHorizontalLayoutCommandDelegate(AddressOf ShowHorizontalLayout)
            End Get
        End Property

        ''' <summary>
        ''' Returns a new command instance on each read, bound to ShowVerticalLayout.
        ''' </summary>
        Public ReadOnly Property VerticalLayoutCommand() As ShowVerticalLayoutCommandDelegate
            Get
                Return New ShowVerticalLayoutCommandDelegate(AddressOf ShowVerticalLayout)
            End Get
        End Property

        ''' <summary>
        ''' The sub-dialog edits a clone, so a cancelled edit leaves _OneLayoutLine untouched.
        ''' ViewCancelled is read right after the child view model is constructed. Under Addnew the
        ''' clone is kept even when cancelled. The accepted line replaces _OneLayoutLine, but the
        ''' InitialStation and InitialBearing fields are not refreshed, so OK later writes their
        ''' values back over HorizLayout(1).
        ''' </summary>
        Private Sub ShowHorizontalLayout()
            Dim HorizontalLayoutLine As CSIMDIForm.SAP2000Form.S_BridgeLayout = _OneLayoutLine.Clone()
            Dim _ViewModel = New HorizontalLayoutLineDataViewModel(Me, HorizontalLayoutLine, _ActualViewAction)
            If Not _ViewModel.ViewCancelled OrElse _ActualViewAction = eViewAction.Addnew Then
                _OneLayoutLine = HorizontalLayoutLine.Clone()
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, DrawingImage)(Function(obj As LayoutLineDataViewModel) obj.HorizontalCurveImage))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, DrawingImage)(Function(obj As LayoutLineDataViewModel) obj.VerticalCurveImage))
            End If
        End Sub

        ''' <summary>
        ''' Mirrors ShowHorizontalLayout with the vertical dialog. The InitialGrade field is not
        ''' refreshed from the accepted line, so OK writes its value over VertLayout(1).EndGrade.
        ''' </summary>
        Private Sub ShowVerticalLayout()
            Dim VerticalLayoutLine As CSIMDIForm.SAP2000Form.S_BridgeLayout = _OneLayoutLine.Clone()
            Dim _ViewModel = New VerticalLayoutDataViewModel(Me, VerticalLayoutLine, _ActualViewAction)
            If Not _ViewModel.ViewCancelled OrElse _ActualViewAction = eViewAction.Addnew Then
                _OneLayoutLine = VerticalLayoutLine.Clone()
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, DrawingImage)(Function(obj As LayoutLineDataViewModel) obj.HorizontalCurveImage))
                OnPropertyChanged(cReflectionHelper.GetPropertyName(Of LayoutLineDataViewModel, DrawingImage)(Function(obj As LayoutLineDataViewModel) obj.VerticalCurveImage))
            End If
        End Sub

#End Region

#Region " Bind TextBox To Property "

        ''' <summary>
        ''' Pairs a view property name with a layout field path, that field's current value and the
        ''' matching cValue backing field. It returns False for a Nothing text box or an unmapped
        ''' name, such as CoordinateSystem. InitialStation, InitialBearing and InitialGrade map to
        ''' nested paths inside HorizLayout(1) and VertLayout(1), the same elements OK writes.
        ''' </summary>
        Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
            If oneTextBox Is Nothing Then Return False

            Dim layoutType As Type = GetType(CSIMDIForm.SAP2000Form.S_BridgeLayout)
            Select Case propertyName
                Case "Name"
                    SetTextBoxString(oneTextBox, propertyName, layoutType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.S_BridgeLayout, String)(Function(obj As CSIMDIForm.SAP2000Form.S_BridgeLayout) obj.name), _OneLayoutLine.name, _Name)
                    Return True
                Case "GlobalX"
                    SetTextBoxDouble(oneTextBox, propertyName, layoutType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.S_BridgeLayout, Double)(Function(obj As CSIMDIForm.SAP2000Form.S_BridgeLayout) obj.gx), _OneLayoutLine.gx, _GlobalX)
                    Return True
                Case "GlobalY"
                    SetTextBoxDouble(oneTextBox, propertyName, layoutType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.S_BridgeLayout, Double)(Function(obj As CSIMDIForm.SAP2000Form.S_BridgeLayout) obj.gy), _OneLayoutLine.gy, _GlobalY)
                    Return True
                Case "GlobalZ"
                    SetTextBoxDouble(oneTextBox, propertyName, layoutType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.S_BridgeLayout, Double)(Function(obj As CSIMDIForm.SAP2000Form.S_BridgeLayout) obj.gz), _OneLayoutLine.gz, _GlobalZ)
                    Return True
                Case "InitialStation"
                    SetTextBoxDouble(oneTextBox, propertyName, layoutType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.S_BridgeLayout, Double)(Function(obj As CSIMDIForm.SAP2000Form.S_BridgeLayout) obj.HorizLayout(1).EndStation), _OneLayoutLine.HorizLayout(1).EndStation, _InitialStation)
                    Return True
                Case "InitialBearing"
                    SetTextBoxString(oneTextBox, propertyName, layoutType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.S_BridgeLayout, String)(Function(obj As CSIMDIForm.SAP2000Form.S_BridgeLayout) obj.HorizLayout(1).EndBearing), _OneLayoutLine.HorizLayout(1).EndBearing, _InitialBearing)
                    Return True
                Case "InitialGrade"
                    SetTextBoxDouble(oneTextBox, propertyName, layoutType, cReflectionHelper.GetPropertyName(Of CSIMDIForm.SAP2000Form.S_BridgeLayout, Double)(Function(obj As CSIMDIForm.SAP2000Form.S_BridgeLayout) obj.VertLayout(1).EndGrade), _OneLayoutLine.VertLayout(1).EndGrade, _InitialGrade)
                    Return True
                Case Else
                    Return False
            End Select
        End Function

#End Region

    End Class

#End Region

End Namespace
