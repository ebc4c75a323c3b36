' Runs the tendon layout form for a precast box frame section. It builds a grid of candidate
' straight-tendon positions from cover and spacing inputs, lets the user enter debonding lengths
' per position, and draws start and end cross-section previews. The section-based constructor
' clones the section's first tendon layout, load and pick data into working copies, reads saved
' values and builds the section outline, then computes the grid and creates the view last. Any
' geometry edit rebuilds the grid through RefreshTendonLayout, which first captures existing
' entries with SaveTendonPickData so they carry over by row and column code. OK validates the
' grid, then SaveSharedData writes the working copies back into the section.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports CSIMDIForm

Namespace SAP2000UI
''' <summary>
''' Grid terms here cross over: each TendonRow is one horizontal layer of positions at a fixed y,
''' lettered from A at the lowest bottom layer with the top layer last. Each "row" index inside
''' ComputeTendonGrid is a horizontal position across that layer, shown as a numbered DataGrid
''' column.
''' </summary>
Public Class TendonLayoutDataPrecastBoxViewModel
    Inherits TendonViewModelBase

#Region "Backing Field"

    ''' <summary>
    ''' These seven geometry inputs are bound to the form's text boxes. Nothing in this class
    ''' assigns them before SetTextBox passes them to SetTextBoxDouble or a property setter runs,
    ''' which is why GetSavedData and WindowActivated check them against Nothing.
    ''' </summary>
    Private _TopVerticalCover As ViewModelBase.cValueDouble
    Private _TopHorizontalLocationFromCenter As ViewModelBase.cValueDouble
    Private _TopHorizontalSpacing As ViewModelBase.cValueDouble

    ''' <summary>
    ''' BottomVerticalSpacing is the pitch between stacked bottom layers. BottomHorizontalSpacing,
    ''' stored as TendonSpacing, is the pitch across a layer.
    ''' </summary>
    Private _BottomVerticalCover As ViewModelBase.cValueDouble
    Private _BottomVerticalSpacing As ViewModelBase.cValueDouble
    Private _BottomHorizontalLocationFromCenter As ViewModelBase.cValueDouble
    Private _BottomHorizontalSpacing As ViewModelBase.cValueDouble

    ''' <summary>
    ''' Working copies cloned from the section's first layout entry. The form edits these, and the
    ''' section's entry is overwritten from them only in SaveSharedData.
    ''' </summary>
    Private _TendonLayoutData As SAP2000Form.S_TendonLayoutData
    Private _TendonLoad As SAP2000Form.S_TendonLoad
    Private _TendonPickData As SAP2000Form.S_TendonPickData

    ''' <summary>
    ''' Entry i holds the 1-based position in the tendon property array of the i-th name in the
    ''' sorted TendonSectionNameList.
    ''' </summary>
    Private _TendonSectionIndexList As Integer()

    ''' <summary>
    ''' Section outline in section coordinates, with x from -width/2 to width/2 and y from 0 at the
    ''' bottom face to the height. The lists are the outer rectangle, an identical copy used for
    ''' containment tests, and the eight-point chamfered void. GetSectionPoints only appends, so it
    ''' must run once per instance.
    ''' </summary>
    Private _SectionPointsOuter As New List(Of Point)
    Private _SectionPointsOuterOpen As New List(Of Point)
    Private _SectionPointsInner As New List(Of Point)

    ''' <summary>
    ''' Preview canvases, found by name in the view on the first refresh. Canvas 1 draws each
    ''' position by its start debond length, canvas 2 by its end length.
    ''' </summary>
    Private _BackgroundCanvas1 As Canvas = Nothing
    Private _BackgroundCanvas2 As Canvas = Nothing

    ''' <summary>
    ''' windowInitialized makes WindowActivated do its one-time work only once. tol is the
    ''' coordinate match tolerance used when rebuilding row and column codes for stored tendons.
    ''' </summary>
    Private windowInitialized As Boolean
    Private tol As Double = 0.000001


#End Region
#Region "Constructor"

    ''' <summary>
    ''' Order matters here. A layout entry must exist before it is read, and the default load
    ''' pattern is written to the section before cloning so the clone carries it. GetSectionPoints
    ''' must run before DoNewActions, because ComputeTendonGrid tests each candidate position
    ''' against those outlines.
    ''' </summary>
    Sub New(ByVal frameSection As SAP2000Form.SECTIONARRAY)
        SetViewAction(eViewAction.NotSpecified)
        ' _OneFrameSection is the backing field of the auto-implemented OneFrameSection, so
        ' SetTextBox and DrawImage read this same section.
        _OneFrameSection = frameSection

        _TendonSectionNameList = New List(Of String)
        ' A section without layout data gets one entry. ReDim to 1 gives slots 0 and 1, and only
        ' slot 1 is used, matching the 1-based arrays throughout.
        If (_OneFrameSection.NumberTendonLayoutData < 1) Then
            _OneFrameSection.NumberTendonLayoutData = 1
            ReDim _OneFrameSection.TendonLayoutData(_OneFrameSection.NumberTendonLayoutData)
            _OneFrameSection.TendonLayoutData(1).Initialize()
        End If
        ' Layouts with nothing saved are seeded from the section by InitializeForSection before
        ' anything reads them.
        If Not _OneFrameSection.TendonLayoutData(1).SavedTendonLayoutExist Then _OneFrameSection.TendonLayoutData(1).InitializeForSection(_OneFrameSection)

        'Get a load pattern for the tendon load
        If (_OneFrameSection.TendonLayoutData(1).TendonLoads(1).LoadPattern = 0) Then
            ' The default is the first alive pattern, replaced by the first alive TRANSFER_DL
            ' pattern if there is one; if no pattern is alive it stays 0. For example, with
            ' pattern 1 dead, 2 alive of another type and 3 alive TRANSFER_DL, the result is 3;
            ' without pattern 3 it would be 2.
            Dim loadPatternDefault As Integer = 0
            Dim defaultLoadIndex As Integer
            For loadPatternDefault = 1 To SAPData.NumberLoadPatterns
                If SAPData.LoadPattern(loadPatternDefault).alive Then
                    If (defaultLoadIndex = 0) Then defaultLoadIndex = loadPatternDefault
                    If (SAPData.LoadPattern(loadPatternDefault).type = cEnumerations.eLoadPatternType.TRANSFER_DL) Then ' found a TRANSFER_DL so return immediately
                        defaultLoadIndex = loadPatternDefault
                        Exit For
                    End If
                End If
            Next
            _OneFrameSection.TendonLayoutData(1).TendonLoads(1).LoadPattern = defaultLoadIndex
        End If

        ' The form edits these clones. The section is only written back in SaveSharedData after OK
        ' passes validation.
        _TendonLayoutData = _OneFrameSection.TendonLayoutData(1).Clone
        _TendonLoad = _TendonLayoutData.TendonLoads(1).Clone
        _TendonPickData = _TendonLayoutData.PickData.Clone
        ' GetSavedData sets the selected section name before DoNewActions builds the name list, so
        ' UpdateTendonSectionNameList keeps that name when it is still alive and otherwise falls
        ' back to the first sorted name.
        GetSavedData()
        GetSectionPoints(_OneFrameSection)

        DoNewActions()
    End Sub

    ''' <summary>
    ''' Builds the form without a section: no layout data is loaded or cloned, and no outline is
    ''' built, before DoNewActions runs.
    ''' </summary>
    Sub New(ByVal viewAction As eViewAction)
        SetViewAction(viewAction)
        _TendonSectionNameList = New List(Of String)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' View is promoted to Modify so the form always opens editable. NotSpecified is resolved to
    ''' the base default first, so a default of View also ends up as Modify.
    ''' </summary>
    Private Sub SetViewAction(ByVal viewAction As eViewAction)
        If viewAction = eViewAction.NotSpecified Then viewAction = DefaultViewAction()
        If viewAction = eViewAction.View Then viewAction = eViewAction.Modify
        _ActualViewAction = viewAction
    End Sub

    ''' <summary>
    ''' Common tail of both constructors. CreateView must stay last, since the grid and name list
    ''' have to exist before the view binds to them.
    ''' </summary>
    Private Sub DoNewActions()

        UpdateTendonSectionNameList()

        '
        'listen for changes to the list of tendon properties
        '
        AddHandler Events.TendonPropertiesChanged, AddressOf TendonPropertiesChanged

        ' The grid is built from the section's stored layout geometry together with the cloned
        ' pick data, which holds any saved debond lengths and their row and column codes.
        ComputeTendonGrid(_TendonPickData, _OneFrameSection.TendonLayoutData(1))

        '
        'NOTE: This must be the last line of the constructor. This
        '   creates and shows the view, and allows us to use "Me" knowing
        '   the view is full initialized
        '
        CreateView(ViewEnum.TendonLayoutDataPrecastBox, Nothing)

    End Sub

    ''' <summary>
    ''' Detaches the handler added in DoNewActions, so the tendon properties event stops calling
    ''' into this instance once the form is finished.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        RemoveHandler Events.TendonPropertiesChanged, AddressOf TendonPropertiesChanged
    End Sub

#End Region
#Region "Public Properties - Data"

    ''' <summary>
    ''' Auto-implemented, so its backing field is _OneFrameSection. Code using either name reads and
    ''' writes the same storage.
    ''' </summary>
    Public Property OneFrameSection() As SAP2000Form.SECTIONARRAY

    Private _TendonSectionNameList As List(Of String)
    ''' <summary>
    ''' Holds the alive tendon property names in sorted order. UpdateTendonSectionNameList clears
    ''' and refills this same list, then raises a change notification for it.
    ''' </summary>
    Public ReadOnly Property TendonSectionNameList() As List(Of String)
        Get
            Return _TendonSectionNameList
        End Get
    End Property

    Private _SelectedTendonSectionName As String
    ''' <summary>
    ''' The setter raises no change notification; UpdateTendonSectionNameList writes the field
    ''' directly and notifies explicitly.
    ''' </summary>
    Public Property SelectedTendonSectionName() As String
        Get
            Return _SelectedTendonSectionName
        End Get
        Set(ByVal value As String)
            _SelectedTendonSectionName = value
        End Set
    End Property

#End Region
#Region "Public Properties - General"

    Private _DebondingDataSymmetrical As Boolean
    ''' <summary>
    ''' Read only by SaveSharedData, which stores it into the working layout.
    ''' </summary>
    Public Property DebondingDataSymmetrical() As Boolean
        Get
            Return _DebondingDataSymmetrical
        End Get
        Set(ByVal value As Boolean)
            _DebondingDataSymmetrical = value
        End Set
    End Property


    Private _DebondingDistanceType As TendonViewModelBase.eDistanceType
    ''' <summary>
    ''' The setter also writes the base type's DebondDistanceType, which is qualified by the type
    ''' name and so is shared by every instance. It then reruns each available cell's DebondLength
    ''' setter through ValidateDataGridData(True) and refreshes the grid header, whose unit suffix
    ''' depends on this mode.
    ''' </summary>
    Public Property DebondingDistanceType() As TendonViewModelBase.eDistanceType
        Get
            Return _DebondingDistanceType
        End Get
        Set(ByVal value As TendonViewModelBase.eDistanceType)
            _DebondingDistanceType = value
            TendonViewModelBase.DebondDistanceType = value
            ValidateDataGridData(True)
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataPrecastBoxViewModel, String)(Function(obj) obj.txtLayoutAndDebondingLengths))
        End Set
    End Property

    ''' <summary>
    ''' Distance from the top face down to the single top layer; ComputeTendonGrid places that layer
    ''' at the section height minus this value. The validation rules require an entered number
    ''' greater than zero.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Length)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))>
    Public Property TopVerticalCover As ViewModelBase.cValueDouble
        Get
            Return _TopVerticalCover
        End Get

        Set(value As ViewModelBase.cValueDouble)
            _TopVerticalCover = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataPrecastBoxViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.TopVerticalCover))
        End Set
    End Property

    ''' <summary>
    ''' Offset from the centreline of the innermost top positions, which sit at plus and minus this
    ''' value.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Length)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))>
    Public Property TopHorizontalLocationFromCenter As ViewModelBase.cValueDouble
        Get
            Return _TopHorizontalLocationFromCenter
        End Get

        Set(value As ViewModelBase.cValueDouble)
            _TopHorizontalLocationFromCenter = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataPrecastBoxViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.TopHorizontalLocationFromCenter))
        End Set
    End Property

    ''' <summary>
    ''' Pitch between adjacent top positions. Half of it is the clearance IsPointInSection requires
    ''' for top positions.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Length)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))>
    Public Property TopHorizontalSpacing As ViewModelBase.cValueDouble
        Get
            Return _TopHorizontalSpacing
        End Get

        Set(value As ViewModelBase.cValueDouble)
            _TopHorizontalSpacing = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataPrecastBoxViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.TopHorizontalSpacing))
        End Set
    End Property

    ''' <summary>
    ''' Height of the lowest bottom layer above the bottom face. Bottom layer k sits at this value
    ''' plus (k - 1) times BottomVerticalSpacing.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Length)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))>
    Public Property BottomVerticalCover As ViewModelBase.cValueDouble
        Get
            Return _BottomVerticalCover
        End Get

        Set(value As ViewModelBase.cValueDouble)
            _BottomVerticalCover = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataPrecastBoxViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.BottomVerticalCover))
        End Set
    End Property

    ''' <summary>
    ''' Vertical pitch between stacked bottom layers. It also sets how many bottom layers fit in
    ''' ComputeTendonGrid.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Length)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))>
    Public Property BottomVerticalSpacing As ViewModelBase.cValueDouble
        Get
            Return _BottomVerticalSpacing
        End Get

        Set(value As ViewModelBase.cValueDouble)
            _BottomVerticalSpacing = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataPrecastBoxViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.BottomVerticalSpacing))
        End Set
    End Property

    ''' <summary>
    ''' Offset from the centreline of the innermost bottom positions on each side.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Length)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))>
    Public Property BottomHorizontalLocationFromCenter As ViewModelBase.cValueDouble
        Get
            Return _BottomHorizontalLocationFromCenter
        End Get

        Set(value As ViewModelBase.cValueDouble)
            _BottomHorizontalLocationFromCenter = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataPrecastBoxViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.BottomHorizontalLocationFromCenter))
        End Set
    End Property

    ''' <summary>
    ''' Horizontal pitch between bottom positions, saved as TendonSpacing. Half of it is the
    ''' clearance used for bottom positions.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Length)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule))>
    Public Property BottomHorizontalSpacing As ViewModelBase.cValueDouble
        Get
            Return _BottomHorizontalSpacing
        End Get

        Set(value As ViewModelBase.cValueDouble)
            _BottomHorizontalSpacing = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataPrecastBoxViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.BottomHorizontalSpacing))
        End Set
    End Property

    ''' <summary>
    ''' One DataGrid column per horizontal position, rebuilt by ComputeTendonGrid. The setter raises
    ''' no notification, so after the first creation the collection is cleared and refilled in place
    ''' rather than replaced.
    ''' </summary>
    Private _ColumnCollection As ObservableCollection(Of DataGridColumn)
    Public Property ColumnCollection As ObservableCollection(Of DataGridColumn)
        Get
            Return _ColumnCollection
        End Get
        Set(value As ObservableCollection(Of DataGridColumn))
            _ColumnCollection = value
        End Set
    End Property

    ''' <summary>
    ''' One entry per horizontal layer, with the top layer first. It is reused by clearing for the
    ''' same reason as ColumnCollection.
    ''' </summary>
    Private _TendonRows As ObservableCollection(Of TendonRow)
    Public Property TendonRows As ObservableCollection(Of TendonRow)
        Get
            Return _TendonRows
        End Get
        Set(value As ObservableCollection(Of TendonRow))
            _TendonRows = value
        End Set
    End Property

    ''' <summary>
    ''' Redraws both preview canvases on demand; the command is created as always executable.
    ''' </summary>
    Private _RefreshImagesCommand As New ActionCommand(AddressOf RefreshImages, True)
    Public ReadOnly Property RefreshImagesCommand As System.Windows.Input.ICommand
        Get
            Return _RefreshImagesCommand
        End Get
    End Property

#End Region
#Region "Public Properties - Commands"

    ''' <summary>
    ''' A new delegate is returned on each read, wrapping DefineTendonSection.
    ''' </summary>
    Public ReadOnly Property DefineTendonSectionCommand() As DefineTendonSectionCommandDelegate
        Get
            Return New DefineTendonSectionCommandDelegate(AddressOf DefineTendonSection)
        End Get
    End Property

    ''' <summary>
    ''' A new delegate is returned on each read, wrapping ModifyShowTendonLoads.
    ''' </summary>
    Public ReadOnly Property ModifyShowTendonLoadsCommand() As ModifyShowTendonLoadsCommandDelegate
        Get
            Return New ModifyShowTendonLoadsCommandDelegate(AddressOf ModifyShowTendonLoads)
        End Get
    End Property

#End Region
#Region "Public Properties - Help Topic"

    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.Tendon_Layout_Data_Form_Precast_Box
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.Tendon_Layout_Data_Form_Precast_Box
        End Get
    End Property

#End Region
#Region "Public Properties - Translation"
    ''' <summary>
    ''' Context key under which GetTranslation looks up this form's strings.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "TendonLayoutDataPrecastBox"
        End Get
    End Property

    Public ReadOnly Property txtTendonLayoutData As String
        Get
            Return GetTranslation("Tendon Layout Data")
        End Get
    End Property

    Public ReadOnly Property txtTendonData As String
        Get
            Return GetTranslation("Tendon Data")
        End Get
    End Property

    Public ReadOnly Property txtTendonSection As String
        Get
            Return GetTranslation("Tendon Section")
        End Get
    End Property

    Public ReadOnly Property txtTendonLoads As String
        Get
            Return GetTranslation("Tendon Loads")
        End Get
    End Property

    Public ReadOnly Property txtModifyShow As String
        Get
            Return GetTranslation("Modify/Show...")
        End Get
    End Property

    Public ReadOnly Property txtDebondingData As String
        Get
            Return GetTranslation("Debonding Data")
        End Get
    End Property


    Public ReadOnly Property txtSymmetrical As String
        Get
            Return GetTranslation("Symmetrical")
        End Get
    End Property

    Public ReadOnly Property txtRelativeDistance As String
        Get
            Return GetTranslation("Relative Distance")
        End Get
    End Property

    Public ReadOnly Property txtAbsoluteDistance As String
        Get
            Return GetTranslation("Absolute Distance")
        End Get
    End Property

    Public ReadOnly Property txtTendonLayoutGrid As String
        Get
            Return GetTranslation("Tendon Layout Grid")
        End Get
    End Property


    Public ReadOnly Property txtTopVerticalCover() As String
        Get
            Return GetTranslation("Top Vertical Cover")
        End Get
    End Property

    Public ReadOnly Property txtTopHorizontalLocationFromCenter() As String
        Get
            Return GetTranslation("Top Horizontal Location from Center")
        End Get
    End Property

    Public ReadOnly Property txtTopHorizontalSpacing() As String
        Get
            Return GetTranslation("Top Horizontal Spacing")
        End Get
    End Property

    Public ReadOnly Property txtBottomVerticalCover As String
        Get
            Return GetTranslation("Bottom Vertical Cover")
        End Get
    End Property

    Public ReadOnly Property txtBottomVerticalSpacing As String
        Get
            Return GetTranslation("Bottom Vertical Spacing")
        End Get
    End Property

    Public ReadOnly Property txtBottomHorizontalLocationFromCenter As String
        Get
            Return GetTranslation("Bottom Horizontal Location from Center")
        End Get
    End Property

    Public ReadOnly Property txtBottomHorizontalSpacing As String
        Get
            Return GetTranslation("Bottom Horizontal Spacing")
        End Get
    End Property

    ''' <summary>
    ''' In absolute mode the header gets the current distance unit name in parentheses. Relative
    ''' lengths are fractions and carry no unit.
    ''' </summary>
    Public ReadOnly Property txtLayoutAndDebondingLengths As String
        Get
            If DebondingDistanceType = TendonViewModelBase.eDistanceType.Absolute Then
                Return String.Format(GetTranslation("Layout and Debonding Lengths ({0})"), cDisplayUnit.Name(cDisplayUnit.eType.Distance, False))
            Else
                Return GetTranslation("Layout and Debonding Lengths")
            End If
        End Get
    End Property

    Public ReadOnly Property txtTendonLayout As String
        Get
            Return GetTranslation("Tendon Layout")
        End Get
    End Property

    Public ReadOnly Property txtStart As String
        Get
            Return GetTranslation("Start")
        End Get
    End Property

    Public ReadOnly Property txtEnd As String
        Get
            Return GetTranslation("End")
        End Get
    End Property
#End Region

#Region "Event Handlers"

    '
    'this is called when the list of tendon properties changes
    '
    Private Sub TendonPropertiesChanged()
        ' Passing the current name keeps the selection when that property is still alive after the
        ' change.
        UpdateTendonSectionNameList(_SelectedTendonSectionName)
    End Sub

#End Region
    ''' <summary>
    ''' Rebuilds the name list from the current tendon properties, rebuilds the index map, and
    ''' chooses a selection. The list object itself is kept and refilled, and both changes are
    ''' announced at the end.
    ''' </summary>
    Private Sub UpdateTendonSectionNameList(Optional ByVal desiredSelectedName As String = "")

        Dim allNames As New List(Of String)

        _TendonSectionNameList.Clear()

        'Get an updated list of all the names of Tendons section names and indices
        CallBackDefinitions.GetTendonProps(SAPData.NumberTendonProps, SAPData.TendonProp)
        ' allNames takes every entry, alive or not, so its positions match the 1-based property
        ' array. Only alive names go into the visible list.
        For ix As Integer = 1 To SAPData.NumberTendonProps
            allNames.Add(SAPData.TendonProp(ix).name)
            If Not SAPData.TendonProp(ix).alive Then Continue For
            _TendonSectionNameList.Add(SAPData.TendonProp(ix).name)
        Next

        'Sort the alive names alphabetically
        fFormBaseZero.SortListBoxLabels(_TendonSectionNameList)

        'Store the list of indices in the UI selection list with their associated index
        If _TendonSectionNameList.Count > 0 Then
            ' Maps each sorted name back to its array position. With properties A alive, Z dead, C
            ' alive and B alive, and a sort giving A, B, C, the index list becomes 1, 4, 3. A
            ' repeated name maps to its first occurrence.
            ReDim _TendonSectionIndexList(_TendonSectionNameList.Count - 1)
            For ix As Integer = 0 To _TendonSectionNameList.Count - 1
                _TendonSectionIndexList(ix) = allNames.IndexOf(_TendonSectionNameList(ix)) + 1
            Next
        Else
            ' With no alive properties, a single-slot array is kept so the field is never left
            ' unallocated.
            ReDim _TendonSectionIndexList(0)
        End If

        'Set the selected Tendon Section Name
        If _TendonSectionNameList.Count > 0 Then
            ' Selection precedence is the requested name, then the current selection, then the
            ' first sorted name, each used only if present in the list. An empty list clears the
            ' selection to Nothing.
            Dim newIndex As String = ""
            If desiredSelectedName <> "" AndAlso _TendonSectionNameList.Contains(desiredSelectedName) Then
                newIndex = desiredSelectedName
            ElseIf _SelectedTendonSectionName <> "" AndAlso _TendonSectionNameList.Contains(_SelectedTendonSectionName) Then
                newIndex = _SelectedTendonSectionName
            End If
            If newIndex <> "" Then
                _SelectedTendonSectionName = newIndex
            Else
                _SelectedTendonSectionName = _TendonSectionNameList(0)
            End If
        Else
            _SelectedTendonSectionName = Nothing
        End If

        ' Both notifications are needed because neither the list nor the selection changed through
        ' a notifying setter.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataPrecastBoxViewModel, List(Of String))(Function(obj) obj.TendonSectionNameList))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataPrecastBoxViewModel, String)(Function(obj) obj.SelectedTendonSectionName))

    End Sub
#Region "Private Methods - General"

    ''' <summary>
    ''' Reads the box parameters as the coordinates below use them: param(1) overall width, param(2)
    ''' height, param(3) top slab, param(4) bottom slab, param(5) left wall, param(6) right wall,
    ''' and param(7) void chamfer.
    ''' </summary>
    Private Sub GetSectionPoints(ByVal frameSection As SAP2000Form.SECTIONARRAY)

        Const numOuterPoints As Integer = 4
        Const numInnerPoints As Integer = 8
        Dim tw, H, chamfer As Double
        Dim thickness(4) As Double
        Dim xPoints(numInnerPoints) As Double, yPoints(numInnerPoints) As Double
        Dim ptIndex As Integer

        tw = frameSection.param(1)
        H = frameSection.param(2)
        thickness(1) = frameSection.param(3)
        thickness(2) = frameSection.param(4)
        thickness(3) = frameSection.param(5)
        thickness(4) = frameSection.param(6)
        chamfer = frameSection.param(7)

        ' Outer rectangle, traced from bottom-left up the left side, across the top and down the
        ' right side.
        xPoints(1) = -tw / 2
        xPoints(2) = -tw / 2
        xPoints(3) = tw / 2
        xPoints(4) = tw / 2
        yPoints(1) = 0
        yPoints(2) = H
        yPoints(3) = H
        yPoints(4) = 0

        For ptIndex = 1 To numOuterPoints
            _SectionPointsOuter.Add(New Point(xPoints(ptIndex), yPoints(ptIndex)))
            _SectionPointsOuterOpen.Add(New Point(xPoints(ptIndex), yPoints(ptIndex)))
        Next

        ' The void is traced as eight points, starting on its bottom edge at the left chamfer,
        ' going up the left side, across the top and down the right side. Example: width 2, height
        ' 1.5, top 0.2, bottom 0.25, walls 0.15 and chamfer 0.1 give x from -0.85 to 0.85 and y
        ' from 0.25 to 1.3, with each corner cut 0.1 each way. Points 1 and 8 form the bottom
        ' edge.
        xPoints(1) = -(tw / 2) + thickness(3) + chamfer
        xPoints(2) = xPoints(1) - chamfer
        xPoints(3) = xPoints(2)
        xPoints(4) = xPoints(1)
        xPoints(5) = (tw / 2) - thickness(4) - chamfer
        xPoints(6) = xPoints(5) + chamfer
        xPoints(7) = xPoints(6)
        xPoints(8) = xPoints(5)

        yPoints(1) = thickness(2)
        yPoints(2) = yPoints(1) + chamfer
        yPoints(3) = H - thickness(1) - chamfer
        yPoints(4) = yPoints(3) + chamfer
        yPoints(5) = yPoints(4)
        yPoints(6) = yPoints(3)
        yPoints(7) = yPoints(2)
        yPoints(8) = yPoints(1)

        For ptIndex = 1 To numInnerPoints
            _SectionPointsInner.Add(New Point(xPoints(ptIndex), yPoints(ptIndex)))
        Next

    End Sub

    ''' <summary>
    ''' Copies the form values into the working layout, rebuilds pick data from the grid, then
    ''' writes all three working copies into the section's first layout entry. The PickData and
    ''' TendonLoads(1) assignments must follow the layout assignment. That assignment replaces the
    ''' whole entry, including the pick data and loads still held in _TendonLayoutData from before
    ''' editing.
    ''' </summary>
    Protected Sub SaveSharedData()

        _TendonLayoutData.TendonSectionName = SelectedTendonSectionName
        _TendonLayoutData.DebondingDataSymmetrical = DebondingDataSymmetrical
        _TendonLayoutData.TopCoverThickness = TopVerticalCover.Value
        _TendonLayoutData.TopHorizFromCenter = TopHorizontalLocationFromCenter.Value
        _TendonLayoutData.TopHorizSpacing = TopHorizontalSpacing.Value
        _TendonLayoutData.BottomCoverThickness = BottomVerticalCover.Value
        _TendonLayoutData.BotHorizFromCenter = BottomHorizontalLocationFromCenter.Value
        _TendonLayoutData.BotVertSpacing = BottomVerticalSpacing.Value
        _TendonLayoutData.TendonSpacing = BottomHorizontalSpacing.Value

        If DebondingDistanceType = TendonViewModelBase.eDistanceType.Absolute Then
            _TendonLayoutData.IsDebondingDistanceRelative = False
        Else
            _TendonLayoutData.IsDebondingDistanceRelative = True
        End If

        SaveTendonPickData(_TendonPickData)

        ' Set before the clone below so the stored pick data carries the flag.
        _TendonPickData.SavedTendonsExist = True
        _OneFrameSection.TendonLayoutData(1) = _TendonLayoutData.Clone
        _OneFrameSection.TendonLayoutData(1).PickData = _TendonPickData.Clone
        _OneFrameSection.TendonLayoutData(1).TendonLoads(1) = _TendonLoad.Clone

    End Sub

    ''' <summary>
    ''' Converts the grid into 1-based parallel arrays, one entry per available position whose start
    ''' debond length is set; blank positions are skipped. Each entry gets a row code (1 = lowest
    ''' layer) and a signed column code counted outward from the centre, negative on the left.
    ''' ComputeTendonGrid uses these codes to put lengths back onto a rebuilt grid.
    ''' </summary>
    Private Sub SaveTendonPickData(ByRef pickData As SAP2000Form.S_TendonPickData)
        Dim totalTendonsAndNulls As Integer
        Dim totalTendons As Integer
        Dim countLeft, countRight As Integer

        ' First pass: per-layer counts of left (x < 0) and right positions, needed to number left
        ' columns from the outside in, plus the number of entries to allocate.
        Dim totalTendonsLeft() As Integer = New Integer(TendonRows.Count - 1) {}
        Dim totalTendonsRight() As Integer = New Integer(TendonRows.Count - 1) {}
        For ixRow As Integer = 0 To TendonRows.Count - 1
            For ixCol As Integer = 0 To TendonRows(ixRow).Points.Count - 1
                If TendonRows(ixRow).Points(ixCol).X < 0 Then
                    totalTendonsLeft(ixRow) += 1
                Else
                    totalTendonsRight(ixRow) += 1
                End If
                If TendonRows(ixRow).Points(ixCol).Available Then
                    If TendonRows(ixRow).Points(ixCol).DebondLengthStart IsNot Nothing Then
                        totalTendonsAndNulls += 1
                    End If
                End If
            Next
        Next

        ' Sized to the entry count, so indices 1 to count are used and slot 0 stays empty. ByRef
        ' lets the caller's structure receive the new arrays.
        ReDim pickData.StraightTendonLeftX(totalTendonsAndNulls)
        ReDim pickData.StraightTendonLeftY(totalTendonsAndNulls)
        ReDim pickData.StraightTendonMiddleX(totalTendonsAndNulls)
        ReDim pickData.StraightTendonMiddleY(totalTendonsAndNulls)
        ReDim pickData.StraightTendonRightX(totalTendonsAndNulls)
        ReDim pickData.StraightTendonRightY(totalTendonsAndNulls)
        ReDim pickData.DebondedTendonLeftLength(totalTendonsAndNulls)
        ReDim pickData.DebondedTendonRightLength(totalTendonsAndNulls)
        ReDim pickData.StraightTendonRow(totalTendonsAndNulls)
        ReDim pickData.StraightTendonColumn(totalTendonsAndNulls)

        '
        'we want the data to be stored progressively from the bottom up.
        'we are iterating from the top down using tendonRows in UI
        '
        Dim x, y As Double

        totalTendons = 0
        ' The second pass walks TendonRows from its last entry (the lowest layer) to its first, so
        ' stored entries run bottom up.
        For rowIndex As Integer = TendonRows.Count - 1 To 0 Step -1

            countLeft = 0
            countRight = 0

            For pointIndex As Integer = 0 To TendonRows(rowIndex).Points.Count - 1

                x = TendonRows(rowIndex).Points(pointIndex).X
                y = TendonRows(rowIndex).Points(pointIndex).Y

                If x < 0 Then
                    countLeft += 1
                Else
                    countRight += 1
                End If

                If TendonRows(rowIndex).Points(pointIndex).Available Then
                    If (TendonRows(rowIndex).Points(pointIndex).DebondLengthStart IsNot Nothing) Then
                        totalTendons += 1
                        ' Left, middle and right points are all the same, describing a straight
                        ' tendon at a constant position along the member.
                        pickData.StraightTendonLeftX(totalTendons) = x
                        pickData.StraightTendonLeftY(totalTendons) = y
                        pickData.StraightTendonMiddleX(totalTendons) = x
                        pickData.StraightTendonMiddleY(totalTendons) = y
                        pickData.StraightTendonRightX(totalTendons) = x
                        pickData.StraightTendonRightY(totalTendons) = y
                        pickData.DebondedTendonLeftLength(totalTendons) = TendonRows(rowIndex).Points(pointIndex).DebondLengthStart.Value
                        pickData.DebondedTendonRightLength(totalTendons) = TendonRows(rowIndex).Points(pointIndex).DebondLengthEnd.Value
                        ' TendonRows holds the top layer first, so Count - rowIndex makes the
                        ' lowest layer row 1 and the top layer row Count.
                        pickData.StraightTendonRow(totalTendons) = TendonRows.Count - rowIndex
                        ' Column code example: a layer with positions at -0.15, -0.10, 0.10 and
                        ' 0.15 has two left positions. The left ones get -2 - 1 + 1 = -2 and then
                        ' -1, and the right ones get 1 and 2, so -1 and 1 are the positions
                        ' nearest the centre.
                        If x < 0 Then
                            pickData.StraightTendonColumn(totalTendons) = -totalTendonsLeft(rowIndex) - 1 + countLeft
                        Else
                            pickData.StraightTendonColumn(totalTendons) = countRight
                        End If
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Loads form state from the working layout clone. The seven geometry fields are checked
    ''' because they may still be Nothing here; their shown values come from SetTextBox, which reads
    ''' the section's stored layout.
    ''' </summary>
    Private Sub GetSavedData()

        SelectedTendonSectionName = _TendonLayoutData.TendonSectionName
        DebondingDataSymmetrical = _TendonLayoutData.DebondingDataSymmetrical

        If _TendonLayoutData.IsDebondingDistanceRelative Then
            DebondingDistanceType = TendonViewModelBase.eDistanceType.Relative
        Else
            DebondingDistanceType = TendonViewModelBase.eDistanceType.Absolute
        End If

        With _TendonLayoutData
            If _BottomHorizontalLocationFromCenter IsNot Nothing Then _BottomHorizontalLocationFromCenter.Value = .BotHorizFromCenter
            If _BottomHorizontalSpacing IsNot Nothing Then _BottomHorizontalSpacing.Value = .TendonSpacing
            If _BottomVerticalCover IsNot Nothing Then _BottomVerticalCover.Value = .BottomCoverThickness
            If _BottomVerticalSpacing IsNot Nothing Then _BottomVerticalSpacing.Value = .BotVertSpacing
            If _TopHorizontalLocationFromCenter IsNot Nothing Then _TopHorizontalLocationFromCenter.Value = .TopHorizFromCenter
            If _TopHorizontalSpacing IsNot Nothing Then _TopHorizontalSpacing.Value = .TopHorizSpacing
            If _TopVerticalCover IsNot Nothing Then _TopVerticalCover.Value = .TopCoverThickness
        End With

    End Sub

    ''' <summary>
    ''' Rebuilds TendonRows and ColumnCollection from the layout geometry, using the four-argument
    ''' TendonPoint for positions inside the concrete. It then puts debond lengths from pickData
    ''' back by row and column code. Codes that fall outside the new grid are dropped.
    ''' </summary>
    Private Sub ComputeTendonGrid(pickData As SAP2000Form.S_TendonPickData, tendonLayoutData As SAP2000Form.S_TendonLayoutData)

        Dim totalRows, totalRowsTop, totalRowsBottom, totalColumns As Integer
        Dim totalExistingColumnLeft(), totalExistingColumnRight() As Integer
        Dim x, y As Double
        Dim isLeft As Boolean

        Dim xRightStart, xTopStart As Double

        Dim btf As Double

        ' btf is the height available for bottom layers: bottom slab plus chamfer, less the bottom
        ' cover and half a vertical pitch. The layer count is floor(btf / pitch) + 2, counting
        ' bottom layers plus the one top layer. Example: slab 0.25, chamfer 0.1, cover 0.05 and
        ' pitch 0.05 give btf 0.275 and floor(5.5) + 2 = 7 layers, six bottom plus the top.
        ' xRightStart and xTopStart are the half-widths left beyond each centre offset, less half
        ' a pitch.
        With _OneFrameSection
            btf = .param(4) + .param(7) - tendonLayoutData.BottomCoverThickness - 0.5 * tendonLayoutData.BotVertSpacing
            xRightStart = 0.5 * .param(1) - tendonLayoutData.BotHorizFromCenter - 0.5 * tendonLayoutData.TendonSpacing
            xTopStart = 0.5 * .param(1) - tendonLayoutData.TopHorizFromCenter - 0.5 * tendonLayoutData.TopHorizSpacing
        End With

        'Compute the number and the width of the grid columns
        totalColumns = CInt(Math.Floor(btf / tendonLayoutData.BotVertSpacing) + 2)
        ' Position counts are always even, with half on each side. Width 2, BotHorizFromCenter 0.1
        ' and TendonSpacing 0.05 give xRightStart 0.875 and 2 * (floor(17.5) + 1) = 36. The next
        ' line finds the top count the same way from the top inputs.
        totalRowsTop = 2 * (CInt(Math.Floor(xRightStart / tendonLayoutData.TendonSpacing)) + 1)
        totalRowsBottom = 2 * (CInt(Math.Floor(xTopStart / tendonLayoutData.TopHorizSpacing)) + 1)
        ' Every layer gets the larger count so the grid stays rectangular. Positions outside the
        ' concrete are kept but built with the two-argument TendonPoint.
        totalRows = Math.Max(totalRowsTop, totalRowsBottom)

        ' Cleared in place so the same collection instance stays bound to the view.
        If TendonRows Is Nothing Then
            TendonRows = New ObservableCollection(Of TendonRow)
        Else
            TendonRows.Clear()
        End If

        ' Per-layer counts of left and right positions, indexed by layer number 1 to totalColumns
        ' so they line up with the row codes in pick data.
        ReDim totalExistingColumnLeft(totalColumns)
        ReDim totalExistingColumnRight(totalColumns)
        ' Layers are added top first. columnIndex totalColumns is the top layer and 1 is the
        ' lowest bottom layer, so TendonRows(k) holds layer totalColumns - k.
        For columnIndex As Integer = totalColumns To 1 Step -1
            Dim newTendonRow As New TendonRow
            ' The header letter comes from the layer number: 1 gives A, and 7 gives G.
            newTendonRow.Header = Convert.ToChar(64 + columnIndex)
            If (columnIndex = totalColumns) Then ' first row is from the top
                ' The top layer sits one top cover below the top face.
                y = _OneFrameSection.param(2) - tendonLayoutData.TopCoverThickness
                For rowIndex As Integer = 1 To totalRows
                    If (rowIndex <= 0.5 * totalRows) Then
                        ' The left half runs from the outermost position inward to
                        ' -TopHorizFromCenter, and the right half from +TopHorizFromCenter
                        ' outward, one pitch per step. With 36 positions, offset 0.1 and pitch
                        ' 0.05, position 1 is at -(17 * 0.05 + 0.1) = -0.95, position 18 at -0.1,
                        ' 19 at 0.1 and 36 at 0.95.
                        x = -((0.5 * totalRows - 1) * tendonLayoutData.TopHorizSpacing + tendonLayoutData.TopHorizFromCenter) + (rowIndex - 1) * tendonLayoutData.TopHorizSpacing
                    Else
                        x = tendonLayoutData.TopHorizFromCenter + (rowIndex - (0.5 * totalRows + 1)) * tendonLayoutData.TopHorizSpacing
                    End If
                    If (x < 0) Then
                        totalExistingColumnLeft(columnIndex) += 1
                    Else
                        totalExistingColumnRight(columnIndex) += 1
                    End If
                    Dim cellPoint As TendonPoint
                    If rowIndex <= totalRows Then
                        ' Top positions use half the top pitch as clearance and pass False, so the
                        ' void outline is tested unshifted.
                        If IsPointInSection(x, y, 0.5 * tendonLayoutData.TopHorizSpacing, False) Then
                            cellPoint = New TendonPoint(x, y, Nothing, Nothing)
                        Else
                            cellPoint = New TendonPoint(x, y)
                        End If
                    Else
                        cellPoint = New TendonPoint(x, y)
                    End If
                    newTendonRow.Points.Add(cellPoint)
                Next
            Else
                ' Bottom layer k sits at BottomCoverThickness + (k - 1) * BotVertSpacing; the
                ' earlier example gives 0.05 up to 0.30.
                y = tendonLayoutData.BottomCoverThickness + tendonLayoutData.BotVertSpacing * (columnIndex - 1)
                For rowIndex As Integer = 1 To totalRows
                    If (rowIndex <= 0.5 * totalRows) Then
                        x = -((0.5 * totalRows - 1) * tendonLayoutData.TendonSpacing + tendonLayoutData.BotHorizFromCenter) + (rowIndex - 1) * tendonLayoutData.TendonSpacing
                    Else
                        x = tendonLayoutData.BotHorizFromCenter + (rowIndex - (0.5 * totalRows + 1)) * tendonLayoutData.TendonSpacing
                    End If

                    If (x < 0) Then
                        totalExistingColumnLeft(columnIndex) += 1
                    Else
                        totalExistingColumnRight(columnIndex) += 1
                    End If
                    Dim cellPoint As TendonPoint
                    If (rowIndex <= totalRows) Then
                        ' Bottom positions pass True, so the void's bottom edge is lowered by the
                        ' clearance before testing.
                        If IsPointInSection(x, y, 0.5 * tendonLayoutData.TendonSpacing, True) Then
                            cellPoint = New TendonPoint(x, y, Nothing, Nothing)
                        Else
                            cellPoint = New TendonPoint(x, y)
                        End If
                    Else
                        cellPoint = New TendonPoint(x, y)
                    End If
                    newTendonRow.Points.Add(cellPoint)
                Next
            End If
            TendonRows.Add(newTendonRow)
        Next

        ' A length mismatch means the pick data has no matching row and column codes. The codes
        ' are rebuilt by matching each stored left-end coordinate to an available grid position
        ' within tol.
        If pickData.StraightTendonRow.Count <> pickData.StraightTendonLeftX.Count Then
            ReDim pickData.StraightTendonRow(pickData.StraightTendonLeftX.Count - 1)
            ReDim pickData.StraightTendonColumn(pickData.StraightTendonLeftX.Count - 1)
            For ix As Integer = 1 To pickData.StraightTendonLeftX.Count - 1
                isLeft = False
                For rowIdx As Integer = 0 To TendonRows.Count - 1
                    For colIdx As Integer = 0 To TendonRows(rowIdx).Points.Count - 1
                        If TendonRows(rowIdx).Points(colIdx).Available Then
                            If Math.Abs(TendonRows(rowIdx).Points(colIdx).X - pickData.StraightTendonLeftX(ix)) < tol AndAlso Math.Abs(TendonRows(rowIdx).Points(colIdx).Y - pickData.StraightTendonLeftY(ix)) < tol Then
                                ' This uses the same row and column coding as SaveTendonPickData,
                                ' with the centre taken as half the layer's position count. With
                                ' 36 positions, index 0 gets -18, index 17 gets -1 and index 18
                                ' gets 1.
                                pickData.StraightTendonRow(ix) = TendonRows.Count - rowIdx
                                If colIdx + 1 <= 0.5 * TendonRows(rowIdx).Points.Count Then
                                    pickData.StraightTendonColumn(ix) = -(CInt(0.5 * TendonRows(rowIdx).Points.Count) - colIdx)
                                Else
                                    pickData.StraightTendonColumn(ix) = colIdx + 1 - CInt(0.5 * TendonRows(rowIdx).Points.Count)
                                End If
                                ' Stops at the first match so each stored tendon takes one
                                ' position.
                                isLeft = True
                                Exit For
                            End If
                        End If
                    Next
                    If isLeft Then Exit For
                Next
            Next
        End If

        ' Puts each stored tendon's debond lengths back onto the grid. Entries are skipped when
        ' their row is outside 1 to TendonRows.Count, or when their column magnitude exceeds the
        ' layer's left count. With 18 left positions, column -18 maps to point 0, -1 to point 17
        ' and 1 to point 18.
        For ix As Integer = 1 To pickData.StraightTendonRow.Count - 1
            If TendonRows.Count >= pickData.StraightTendonRow(ix) AndAlso pickData.StraightTendonRow(ix) > 0 Then
                Dim rColumn As Integer = pickData.StraightTendonColumn(ix)
                If Math.Abs(rColumn) <= totalExistingColumnLeft(pickData.StraightTendonRow(ix)) Then
                    If rColumn < 0 Then
                        rColumn = Math.Abs(rColumn)
                        TendonRows(TendonRows.Count - pickData.StraightTendonRow(ix)).Points(totalExistingColumnLeft(pickData.StraightTendonRow(ix)) - rColumn).DebondLengthStart = pickData.DebondedTendonLeftLength(ix)
                        TendonRows(TendonRows.Count - pickData.StraightTendonRow(ix)).Points(totalExistingColumnLeft(pickData.StraightTendonRow(ix)) - rColumn).DebondLengthEnd = pickData.DebondedTendonRightLength(ix)
                    Else
                        TendonRows(TendonRows.Count - pickData.StraightTendonRow(ix)).Points(totalExistingColumnLeft(pickData.StraightTendonRow(ix)) - 1 + rColumn).DebondLengthStart = pickData.DebondedTendonLeftLength(ix)
                        TendonRows(TendonRows.Count - pickData.StraightTendonRow(ix)).Points(totalExistingColumnLeft(pickData.StraightTendonRow(ix)) - 1 + rColumn).DebondLengthEnd = pickData.DebondedTendonRightLength(ix)
                    End If
                End If
            End If
        Next

        ' One grid column per horizontal position, headed 1 to totalRows and bound to Points[0]
        ' onward of each layer.
        If ColumnCollection Is Nothing Then
            ColumnCollection = New ObservableCollection(Of DataGridColumn)
        Else
            ColumnCollection.Clear()
        End If
        For rowIndex As Integer = 1 To totalRows
            ColumnCollection.Add(GetColumn(rowIndex.ToString, String.Format("Points[{0}]", (rowIndex - 1).ToString)))
        Next

    End Sub

    ''' <summary>
    ''' A position is accepted when it lies inside the outer rectangle and at least cover away from
    ''' its edges and corners, and does not lie inside or on the void outline.
    ''' </summary>
    Private Function IsPointInSection(ByVal ptX As Double, ByVal ptY As Double, ByVal cover As Double, ByVal bottomTendon As Boolean) As Boolean
        'Return false if the point is in the cover zone or any of the openings
        'Return true only if the point is in the default region
        Dim isInSection As Boolean

        Dim totalPoints As Integer
        Dim ptIndex As Integer
        Dim xp() As Double
        Dim yp() As Double
        Dim dtol As Double
        Dim dtolx As Double

        'Check if point is in the outer boundary
        totalPoints = _SectionPointsOuterOpen.Count
        ' PointInPoly reads vertices from index 1, so the points are copied into 1-based arrays;
        ' slot 0 and the extra last slot stay 0.
        ReDim xp(totalPoints + 1)
        ReDim yp(totalPoints + 1)
        For ptIndex = 1 To totalPoints
            xp(ptIndex) = _SectionPointsOuterOpen(ptIndex - 1).X
            yp(ptIndex) = _SectionPointsOuterOpen(ptIndex - 1).Y
        Next

        'Compute the tolerances for PointInPoly
        dtol = 0.0001
        ' The relative tolerance is dtol, and the absolute tolerance passed on is dtol * dtolx,
        ' which is dtol squared times the display helper's metre factor.
        dtolx = dtol * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Meters)

        ' The outer test uses the clearance with bOkOnSide False, so a point on the boundary or
        ' closer than cover counts as outside.
        isInSection = PointInPoly(ptX, ptY, totalPoints, _
                                  xp, yp, dtol, dtol * dtolx, cover, False)

        'Return false immediately if the point is in the cover zone or outside the boundary
        If Not isInSection Then Return False

        'Check if point is in one of the innner openings
        If _SectionPointsInner.Any Then
            totalPoints = _SectionPointsInner.Count
            ReDim xp(totalPoints + 1)
            ReDim yp(totalPoints + 1)
            For ptIndex = 1 To totalPoints
                xp(ptIndex) = _SectionPointsInner(ptIndex - 1).X
                yp(ptIndex) = _SectionPointsInner(ptIndex - 1).Y
            Next
            ' For bottom positions, vertices 1 and 8, which form the void's bottom edge, are
            ' lowered by the clearance, so bottom tendons must stay at least that far below the
            ' void.
            If bottomTendon Then
                yp(1) -= cover
                yp(8) -= cover
            End If

            ' The void test uses no clearance and bOkOnSide True, so a point on the void outline
            ' counts as inside the void and is rejected.
            isInSection = PointInPoly(ptX, ptY, totalPoints, _
                                        xp, yp, dtol, dtol * dtolx, 0, True)

            If isInSection Then Return False
        End If


        Return True

    End Function

    ''' <summary>
    ''' Runs on every change of a geometry input once WindowActivated has subscribed it. It captures
    ''' the current cells into fresh pick data before ComputeTendonGrid clears the grid, so entered
    ''' debond lengths follow their row and column codes onto the new layout. The section and
    ''' working copies are left unchanged.
    ''' </summary>
    Private Sub RefreshTendonLayout(sender As Object, e As EventArgs)

        Dim newTendonPickData As New SAP2000Form.S_TendonPickData
        Dim newTendonLayoutData As New SAP2000Form.S_TendonLayoutData

        SaveTendonPickData(newTendonPickData)
        ' Only geometry is filled in; ComputeTendonGrid takes the shape from the section's
        ' parameters and the grid from these seven values.
        With newTendonLayoutData
            .TopCoverThickness = TopVerticalCover.Value
            .TopHorizFromCenter = TopHorizontalLocationFromCenter.Value
            .TopHorizSpacing = TopHorizontalSpacing.Value
            .BotHorizFromCenter = BottomHorizontalLocationFromCenter.Value
            .BottomCoverThickness = BottomVerticalCover.Value
            .BotVertSpacing = BottomVerticalSpacing.Value
            .TendonSpacing = BottomHorizontalSpacing.Value
        End With

        ComputeTendonGrid(newTendonPickData, newTendonLayoutData)

        RefreshImages(Nothing)
    End Sub

    ''' <summary>
    ''' Builds a template column for one horizontal position. A TextBlock shows the point's debond
    ''' text and background brush, and a TextBox edits the debond text. bindProperty is a path such
    ''' as Points[3], resolved against each TendonRow.
    ''' </summary>
    Private Function GetColumn(ByVal header As String, ByVal bindProperty As String) As DataGridTemplateColumn

        Dim c As New DataGridTemplateColumn

        c.Header = header

        Dim debondBindProperty = bindProperty & ".DebondLength"
        Dim backgroundBindProperty = bindProperty & ".BackgroundBrush"

        Dim debondlengthBinding_ReadOnly As Binding = New Binding(debondBindProperty)
        debondlengthBinding_ReadOnly.Mode = System.Windows.Data.BindingMode.TwoWay

        Dim backgroundBinding As Binding = New Binding(backgroundBindProperty)
        backgroundBinding.Mode = System.Windows.Data.BindingMode.TwoWay

        Dim lblFactory As New FrameworkElementFactory(GetType(TextBlock))
        lblFactory.SetBinding(TextBlock.TextProperty, debondlengthBinding_ReadOnly)
        lblFactory.SetBinding(TextBlock.BackgroundProperty, backgroundBinding)

        Dim dtDisplay = New DataTemplate()
        dtDisplay.VisualTree = lblFactory
        c.CellTemplate = dtDisplay

        Dim debondlengthBinding_ReadWrite As New System.Windows.Data.Binding(debondBindProperty)
        debondlengthBinding_ReadWrite.Mode = System.Windows.Data.BindingMode.TwoWay
        ' A Nothing length shows as an empty box, and the source is updated only when the box
        ' loses focus.
        debondlengthBinding_ReadWrite.TargetNullValue = String.Empty
        debondlengthBinding_ReadWrite.UpdateSourceTrigger = System.Windows.Data.UpdateSourceTrigger.LostFocus

        Dim txtFactory As New FrameworkElementFactory(GetType(TextBox))
        txtFactory.SetBinding(TextBox.TextProperty, debondlengthBinding_ReadWrite)

        Dim dtEdit = New DataTemplate()
        dtEdit.VisualTree = txtFactory
        c.CellEditingTemplate = dtEdit

        Return c
    End Function

    ''' <summary>
    ''' Crossing-number test using a ray toward +x over 1-based vertex arrays, with extra checks.
    ''' Reaching an edge whose end lies closer than cover returns False. A point on an edge returns
    ''' bOkOnSide, and so does an inside point nearer an edge than cover. Fewer than three vertices,
    ''' or a bounding box no wider than dTolAbs in either direction, returns False.
    ''' </summary>
    Private Function PointInPoly(ByVal xPoint As Double, ByVal yPoint As Double, _
                                 ByVal nVertex As Integer, _
                                 ByVal xVertex() As Double, ByVal yVertex() As Double, _
                                 ByVal dTolRel As Double, ByVal dTolAbs As Double, ByVal cover As Double, _
                                 ByVal bOkOnSide As Boolean) As Boolean

        'return true if on one side of a plane bounded by a polygon. warning: there is substantial execution time if a point is on the wrong side

        'cover-> as the minimum distance allowed between the point and the vertices of the closed polygon
        'bOkOnSide-> when true checks if the point is inside the openings or if false checks if the point is beyond the cover

        Dim bInPoly As Boolean
        Dim xmin, ymin, xmax, ymax As Double
        Dim nxt As Integer
        Dim xv, yv, dx, ddx, dd, xvv, yvv, ddxx, tol, tola As Double, ddd, ddxp, ddyp, fnumm, d1i, d1f As Double

        bInPoly = False
        If nVertex > 2 Then
            xmin = xVertex(1)
            ymin = yVertex(1)
            xmax = xmin
            ymax = ymin

            For ii As Integer = 2 To nVertex
                xv = xVertex(ii)
                If xv < xmin Then
                    xmin = xv
                ElseIf xv > xmax Then
                    xmax = xv
                End If

                yv = yVertex(ii)
                If yv < ymin Then
                    ymin = yv
                ElseIf yv > ymax Then
                    ymax = yv
                End If
            Next

            'enough to see that point is not in rectangle circumscribed to plane
            If (xmax - xmin) > dTolAbs AndAlso (ymax - ymin) > dTolAbs Then

                'set overall tolerance
                tol = dTolRel * Math.Sqrt((xmax - xmin) ^ 2 + (ymax - ymin) ^ 2)
                ' The tolerance is dTolRel times the bounding-box diagonal, with dTolAbs as the
                ' floor. For a 2 by 1.5 rectangle and dTolRel 0.0001 that is 0.00025.
                If tol < dTolAbs Then
                    tol = dTolAbs
                End If

                'find crosses
                tola = 1.0E+30
                ' tola collects the smallest edge distance seen. It starts huge, so only edges can
                ' lower it.
                For ii As Integer = 1 To nVertex
                    If ii < nVertex Then
                        nxt = ii + 1
                    Else
                        nxt = 1
                    End If

                    'geometric parameters
                    dx = xVertex(nxt) - xVertex(ii)
                    ' dx and ddx form the edge vector, and ddd and ddxx the reversed edge. ddxp,
                    ' ddyp and xvv, yvv are the point relative to the edge's start and end, and
                    ' d1i and d1f are the distances to those ends.
                    ddx = yVertex(nxt) - yVertex(ii)
                    dd = Math.Sqrt(dx ^ 2 + ddx ^ 2)
                    'vectors pointing toward the borders of the boundary
                    ddd = xVertex(ii) - xVertex(nxt)
                    ddxx = yVertex(ii) - yVertex(nxt)
                    ddxp = xPoint - xVertex(ii)
                    ddyp = yPoint - yVertex(ii)
                    d1i = Math.Sqrt(ddxp ^ 2 + ddyp ^ 2)
                    xvv = xPoint - xVertex(nxt)
                    yvv = yPoint - yVertex(nxt)
                    d1f = Math.Sqrt(xvv ^ 2 + yvv ^ 2)
                    'check if point is out of cover
                    If d1i < cover - tol OrElse d1f < cover - tol Then
                        ' Too close to a vertex returns False whatever bOkOnSide says. With cover
                        ' 0, as in the void test, this cannot fire because distances are never
                        ' negative.
                        bInPoly = False
                        Exit For
                    End If

                    'check if segment is small
                    If dd <= tol Then

                        'a point on the underside of the segment
                        dd = Math.Sqrt(ddxp ^ 2 + ddyp ^ 2)
                        ' On a degenerate edge, a point on its start vertex counts as on the
                        ' boundary.
                        If dd <= tol Then

                            'if near a vertex, always on the outside
                            If Not bOkOnSide Then
                                bInPoly = False
                                Exit For
                            Else
                                bInPoly = True
                                Exit For
                            End If

                        End If

                    ElseIf Math.Abs(ddx) <= tol Then

                        '        side is horizontal
                        If dx > 0.0 Then

                            'side points to the right
                            If ddxp >= 0.0 And ddxp <= dx And Math.Abs(ddyp) <= tol Then

                                '        a point on the underside of the segment
                                If Not bOkOnSide Then
                                    ' Rightward horizontal edge: the point is on it when its x
                                    ' offset lies between 0 and dx and its height matches within
                                    ' tol.
                                    bInPoly = False
                                    Exit For
                                Else
                                    bInPoly = True
                                    Exit For

                                End If

                            End If
                        ElseIf ddxp <= 0.0 And ddxp >= dx And Math.Abs(ddyp) <= tol Then

                            '    a point on the underside of the segment
                            If Not bOkOnSide Then
                                ' Leftward horizontal edge, checked the same way with the offset
                                ' between dx and 0. Horizontal edges never change the crossing
                                ' count; they only lower tola by the vertical gap.
                                bInPoly = False
                                Exit For
                            Else
                                bInPoly = True
                                Exit For
                            End If

                        End If

                        'case on vertex
                        tola = Math.Min(tola, Math.Abs(ddyp))
                    Else

                        '    generic side
                        If (yVertex(ii) > yPoint) <> (yVertex(nxt) > yPoint) Then
                            'a point on the underside of a segment
                            If Math.Abs(xPoint - xVertex(ii) - ddyp * dx / ddx) <= tol Then
                                ' The point lies on this sloped edge within tol, so the result is
                                ' bOkOnSide.
                                If Not bOkOnSide Then
                                    bInPoly = False
                                    Exit For
                                Else
                                    bInPoly = True
                                    Exit For
                                End If

                            End If

                            ' The edge spans the point's height and the point is left of the edge
                            ' at that height, so the ray crosses it. An odd number of crossings
                            ' leaves bInPoly True. Comparing with > at both ends counts a vertex
                            ' at exactly the point's height once.
                            If xPoint < (xVertex(ii) + (ddyp * dx / ddx)) Then bInPoly = Not bInPoly
                        End If
                    End If

                    '    check that if the point is out of the opening while cover test was failed
                    If dx * ddxp + ddx * ddyp > 0.0 AndAlso ddd * xvv + ddxx * yvv > 0.0 Then
                        ' The point's projection falls strictly inside the edge, since both end
                        ' dot products are positive. So |num| divided by the edge length, the
                        ' perpendicular distance, is a candidate for the nearest edge distance.
                        Dim num As Double = dx * ddyp - ddx * ddxp
                        Dim num2 As Double = ddd * yvv - ddxx * xvv
                        If (num >= 0.0) <> (num2 >= 0.0) OrElse Math.Abs(num) <= tol OrElse Math.Abs(num2) <= tol Then
                            fnumm = Math.Sqrt(dx ^ 2 + ddx ^ 2)
                            tola = Math.Min(tola, Math.Abs(num) / fnumm)
                        End If
                    End If
                Next
                ' An inside point nearer an edge than cover gets bOkOnSide. Example: rectangle
                ' from (-1, 0) to (1, 1.5), point (0.9, 0.05) and cover 0.025. The right edge sets
                ' bInPoly True, the bottom edge gives tola 0.05 and no vertex is within 0.025, so
                ' the result stays True; with cover 0.06 the outer test would return False.
                If bInPoly AndAlso tola < cover - tol Then
                    If Not bOkOnSide Then
                        bInPoly = False
                    Else
                        bInPoly = True
                    End If
                End If

            End If

        End If

        PointInPoly = bInPoly

    End Function

    ''' <summary>
    ''' The grid check runs first and shows its own message, leaving the form open. The view
    ''' validation follows and is skipped when there is no view. Only then are the working copies
    ''' written back, the section marked alive and ViewCancelled cleared, before the form closes.
    ''' </summary>
    Protected Overrides Sub OK()
        Dim shouldClose As Boolean = False

        If ValidateDataGridData(False) = False Then
            Return
        End If

        If _View Is Nothing OrElse ValidateView(_View) Then
            SaveSharedData()

            _OneFrameSection.alive = True
            ViewCancelled = False
            shouldClose = True
        End If

        If shouldClose AndAlso _View IsNot Nothing Then
            _View.Close()
        End If
    End Sub

#End Region
#Region "Private Methods - Commands"

    ''' <summary>
    ''' Opens the tendon property editor. The name list here is refreshed only when the
    ''' TendonPropertiesChanged event is raised.
    ''' </summary>
    Private Sub DefineTendonSection()
        CallBackDefinitions.ShowDefineTendonPropsForm()
    End Sub

    ''' <summary>
    ''' The load dialog edits a clone with Alive set True. _TendonLoad is replaced only when the
    ''' load dialog's ViewCancelled is False afterwards.
    ''' </summary>
    Private Sub ModifyShowTendonLoads()

        Dim myTendonLoad As New SAP2000Form.S_TendonLoad
        myTendonLoad = _TendonLoad.Clone
        myTendonLoad.Alive = True
        Dim tempList As FrameSectionTendonLoadsViewModel = Nothing
        Dim tempView As FrameSectionTendonLoadViewModel
        tempView = New FrameSectionTendonLoadViewModel(tempList, myTendonLoad, eViewAction.NotSpecified)
        ' ViewCancelled is read right after construction, so this relies on the load view having
        ' finished by the time its constructor returns.
        Dim bCanceled As Boolean = tempView.ViewCancelled
        If Not bCanceled Then
            _TendonLoad = myTendonLoad.Clone
        End If
    End Sub

    ''' <summary>
    ''' With refresh True, each available cell's DebondLength is assigned to itself so its setter
    ''' runs again, and the result is True. With refresh False, the first available cell failing
    ''' IsDebondDataValid shows one message, worded for the distance mode, and returns False at
    ''' once. With no grid the result is True.
    ''' </summary>
    Private Function ValidateDataGridData(ByVal refresh As Boolean) As Boolean

        Dim isValid As Boolean = True

        If TendonRows Is Nothing Then Return isValid

        ' Layers are walked from the lowest upward and positions from left to right, and the first
        ' invalid cell met in this order stops the search.
        For rowIdx As Integer = TendonRows.Count - 1 To 0 Step -1
            For colIdx As Integer = 0 To TendonRows(rowIdx).Points.Count - 1
                If TendonRows(rowIdx).Points(colIdx).Available Then
                    If refresh Then
                        TendonRows(rowIdx).Points(colIdx).DebondLength = TendonRows(rowIdx).Points(colIdx).DebondLength
                    ElseIf Not TendonRows(rowIdx).Points(colIdx).IsDebondDataValid() Then

                        If Me.DebondingDistanceType = TendonViewModelBase.eDistanceType.Absolute Then
                            System.Windows.MessageBox.Show(cI18N.GT("Please review the debonding length data and ensure all red cells have absolute lengths greater than or equal to zero.", "TendonLayoutDataPrecastBox"), cI18N.GT("Invalid Debonding Lengths", "TendonLayoutDataPrecastBox"), MessageBoxButton.OK, MessageBoxImage.Error)
                            isValid = False
                        Else
                            System.Windows.MessageBox.Show(cI18N.GT("Please review the debonding length data and ensure all red cells have relative lengths between 0 and 0.5.", "TendonLayoutDataPrecastBox"), cI18N.GT("Invalid Debonding Lengths", "TendonLayoutDataPrecastBox"), MessageBoxButton.OK, MessageBoxImage.Error)
                            isValid = False
                        End If

                        Return isValid
                    End If
                End If
            Next
        Next

        Return isValid
    End Function

#End Region

#Region "Private Methods - Draw Images"

    ''' <summary>
    ''' Finds the canvases by name on first use, then draws both. It is called on the first window
    ''' activation, after each geometry rebuild, and from RefreshImagesCommand.
    ''' </summary>
    Private Sub RefreshImages(ByVal parameter As Object)

        'draw the movable one
        If _BackgroundCanvas1 Is Nothing Then
            EnumVisualForCanvas(_View, "BackgroundCanvas1", _BackgroundCanvas1)
        End If
        DrawImage(_BackgroundCanvas1, True)

        'draw the stationary one
        If _BackgroundCanvas2 Is Nothing Then
            EnumVisualForCanvas(_View, "BackgroundCanvas2", _BackgroundCanvas2)
        End If
        DrawImage(_BackgroundCanvas2, False)

    End Sub

    ''' <summary>
    ''' Fits the section to the canvas with a 10-pixel margin, using one scale for both axes and
    ''' flipping y so that up is up. It then draws the outline, the void for precast box sections,
    ''' and one marker per available position. The marker is a filled black circle for length 0, a
    ''' green diamond for any other length, and a hollow circle for no entry.
    ''' </summary>
    Private Sub DrawImage(ByRef backgroundCanvas As Canvas, ByVal start As Boolean)

        Dim dimensionBuffer As Integer = 10
        Dim xMin, xMax, yMin, yMax As Double
        Dim bBoxWidth As Double
        Dim xFactor As Double
        Dim yFactor As Double
        Dim ptOutput As Point
        Dim xRatio As Double
        Dim yRatio As Double
        Dim farAwayXInput As Double
        Dim farAwayYInput As Double
        Dim farAwayXOutput As Double
        Dim farAwayYOutput As Double
        Dim radius1 As Integer = 3

        Dim ellipse1 As Ellipse
        Dim brushSectColor As Brush = Brushes.Black
        Dim brushTendonColor As Brush = Brushes.Green

        ' A Nothing canvas is replaced by a new one that is not part of the view, so the drawing
        ' is not shown.
        If backgroundCanvas Is Nothing Then backgroundCanvas = New Canvas

        If _SectionPointsOuter IsNot Nothing Then
            backgroundCanvas.Children.Clear()
            backgroundCanvas.Background = Brushes.White

            'Get the desired section bounds
            xMax = _SectionPointsOuter.Max(Function(p) p.X)
            xMin = _SectionPointsOuter.Min(Function(p) p.X)
            yMax = _SectionPointsOuter.Max(Function(p) p.Y)
            yMin = _SectionPointsOuter.Min(Function(p) p.Y)

            'Compute the section bounds
            xFactor = (xMax - xMin) / (backgroundCanvas.ActualWidth - 2 * dimensionBuffer)
            yFactor = (yMax - yMin) / (backgroundCanvas.ActualHeight - 2 * dimensionBuffer)
            ' bBoxWidth is section units per pixel, taken as the larger of the two axis needs so
            ' the whole section fits. A zero-size section falls back to 1.
            bBoxWidth = Math.Max(xFactor, yFactor)
            If bBoxWidth = 0 Then bBoxWidth = 1
            ' farAwayXInput and farAwayYInput are the section coordinates at the canvas's left and
            ' top edges, and farAwayXOutput and farAwayYOutput are the canvas's width and height
            ' in section units. Example: a 2 by 1.5 section on a 220 by 170 canvas gives 0.01 per
            ' pixel, a left edge of -1.1 and a top edge of 1.6, so corner (-1, 1.5) lands at pixel
            ' (10, 10).
            farAwayXInput = 0.5 * (xMax + xMin) - 0.5 * backgroundCanvas.ActualWidth * bBoxWidth
            farAwayYInput = 0.5 * (yMax + yMin) + 0.5 * backgroundCanvas.ActualHeight * bBoxWidth
            farAwayXOutput = backgroundCanvas.ActualWidth * bBoxWidth
            farAwayYOutput = backgroundCanvas.ActualHeight * bBoxWidth

            'Draw the outer box
            Dim outerPolygon As Polygon = New Polygon()
            outerPolygon.Stroke = Brushes.Black
            outerPolygon.StrokeThickness = 1

            For ixPoint As Integer = 0 To _SectionPointsOuter.Count - 1
                xRatio = (_SectionPointsOuter(ixPoint).X - farAwayXInput) / farAwayXOutput
                yRatio = (farAwayYInput - _SectionPointsOuter(ixPoint).Y) / farAwayYOutput
                ptOutput = New Point(xRatio * backgroundCanvas.ActualWidth, yRatio * backgroundCanvas.ActualHeight)
                outerPolygon.Points.Add(New Point(ptOutput.X, ptOutput.Y))
            Next

            backgroundCanvas.Children.Add(outerPolygon)

            'Draw the inner boxes if the section is a tube
            Select Case OneFrameSection.sh
                ' The void is drawn only for the precast box shape code.
                Case eSectionType.PrecastBox
                    Dim innerPolygon As Polygon = New Polygon()
                    innerPolygon.Stroke = Brushes.Black
                    innerPolygon.StrokeThickness = 1
                    For ixPoint As Integer = 0 To _SectionPointsInner.Count - 1
                        xRatio = (_SectionPointsInner(ixPoint).X - farAwayXInput) / farAwayXOutput
                        yRatio = (farAwayYInput - _SectionPointsInner(ixPoint).Y) / farAwayYOutput
                        ptOutput = New Point(xRatio * backgroundCanvas.ActualWidth, yRatio * backgroundCanvas.ActualHeight)
                        innerPolygon.Points.Add(New Point(ptOutput.X, ptOutput.Y))
                    Next
                    backgroundCanvas.Children.Add(innerPolygon)

            End Select

            'Draw the tendons
            For ixRow As Integer = 0 To TendonRows.Count - 1
                For ixCol As Integer = 0 To TendonRows(ixRow).Points.Count - 1
                    If TendonRows(ixRow).Points(ixCol).Available Then
                        xRatio = (TendonRows(ixRow).Points(ixCol).X - farAwayXInput) / farAwayXOutput
                        yRatio = (farAwayYInput - TendonRows(ixRow).Points(ixCol).Y) / farAwayYOutput
                        ptOutput = New Point(xRatio * backgroundCanvas.ActualWidth, yRatio * backgroundCanvas.ActualHeight)
                        ' start picks which end's debond length decides the marker.
                        If start Then
                            If (TendonRows(ixRow).Points(ixCol).DebondLengthStart IsNot Nothing) Then
                                If TendonRows(ixRow).Points(ixCol).DebondLengthStart = 0 Then
                                    'straight tendon
                                    ellipse1 = New Ellipse()
                                    ellipse1.Stroke = brushSectColor
                                    ellipse1.Width = 2 * radius1
                                    ellipse1.Height = 2 * radius1
                                    ellipse1.Fill = brushSectColor
                                    Canvas.SetLeft(ellipse1, ptOutput.X - radius1)
                                    Canvas.SetTop(ellipse1, ptOutput.Y - radius1)
                                    backgroundCanvas.Children.Add(ellipse1)
                                Else
                                    Dim diamond As Polygon = New Polygon()
                                    diamond.Stroke = brushTendonColor
                                    ' The diamond's vertices are offsets inside a 2 * radius1
                                    ' square, so shifting by radius1 centres it on the position
                                    ' like the circles.
                                    diamond.Points.Add(New Point(2 * radius1, radius1))
                                    diamond.Points.Add(New Point(radius1, 0))
                                    diamond.Points.Add(New Point(0, radius1))
                                    diamond.Points.Add(New Point(radius1, 2 * radius1))
                                    diamond.Fill = brushTendonColor
                                    Canvas.SetLeft(diamond, ptOutput.X - radius1)
                                    Canvas.SetTop(diamond, ptOutput.Y - radius1)
                                    backgroundCanvas.Children.Add(diamond)
                                End If
                            Else
                                'draw empty ellipse
                                ellipse1 = New Ellipse()
                                ellipse1.Stroke = brushSectColor
                                ellipse1.Width = 2 * radius1
                                ellipse1.Height = 2 * radius1
                                Canvas.SetLeft(ellipse1, ptOutput.X - radius1)
                                Canvas.SetTop(ellipse1, ptOutput.Y - radius1)
                                backgroundCanvas.Children.Add(ellipse1)
                            End If
                        Else
                            If (TendonRows(ixRow).Points(ixCol).DebondLengthEnd IsNot Nothing) Then
                                If TendonRows(ixRow).Points(ixCol).DebondLengthEnd = 0 Then
                                    'straight tendon
                                    ellipse1 = New Ellipse()
                                    ellipse1.Stroke = brushSectColor
                                    ellipse1.Width = 2 * radius1
                                    ellipse1.Height = 2 * radius1
                                    ellipse1.Fill = brushSectColor
                                    Canvas.SetLeft(ellipse1, ptOutput.X - radius1)
                                    Canvas.SetTop(ellipse1, ptOutput.Y - radius1)
                                    backgroundCanvas.Children.Add(ellipse1)
                                Else
                                    Dim diamond As Polygon = New Polygon()
                                    diamond.Stroke = brushTendonColor
                                    diamond.Points.Add(New Point(2 * radius1, radius1))
                                    diamond.Points.Add(New Point(radius1, 0))
                                    diamond.Points.Add(New Point(0, radius1))
                                    diamond.Points.Add(New Point(radius1, 2 * radius1))
                                    diamond.Fill = brushTendonColor
                                    Canvas.SetLeft(diamond, ptOutput.X - radius1)
                                    Canvas.SetTop(diamond, ptOutput.Y - radius1)
                                    backgroundCanvas.Children.Add(diamond)
                                End If
                            Else
                                'draw empty ellipse
                                ellipse1 = New Ellipse()
                                ellipse1.Stroke = brushSectColor
                                ellipse1.Width = 2 * radius1
                                ellipse1.Height = 2 * radius1
                                Canvas.SetLeft(ellipse1, ptOutput.X - radius1)
                                Canvas.SetTop(ellipse1, ptOutput.Y - radius1)
                                backgroundCanvas.Children.Add(ellipse1)
                            End If
                        End If
                    End If
                Next
            Next

        End If

    End Sub


    ''' <summary>
    ''' Depth-first search of the visual tree for a Canvas whose name matches by StrCompX. myCanvas
    ''' is assigned every Canvas visited, so after a False return it holds the last Canvas seen
    ''' rather than Nothing.
    ''' </summary>
    Public Function EnumVisualForCanvas(ByVal myVisual As Visual, ByVal canvasName As String, ByRef myCanvas As Canvas) As Boolean

        For ixChild As Integer = 0 To VisualTreeHelper.GetChildrenCount(myVisual) - 1
            Dim myChildVisual As Visual = CType(VisualTreeHelper.GetChild(myVisual, ixChild), Visual)
            If TypeOf (myChildVisual) Is Canvas Then
                myCanvas = CType(myChildVisual, Canvas)
                If StrCompX(myCanvas.Name, canvasName) Then Return True
            End If
            If EnumVisualForCanvas(myChildVisual, canvasName, myCanvas) Then Return True
        Next

        Return False
    End Function

#End Region
#Region "Public Methods - SetTextBox"

    ''' <summary>
    ''' Connects each geometry text box to its field, passing the section's stored layout value as
    ''' the initial value. It returns False for a Nothing text box and for any other property name.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean
        If oneTextBox Is Nothing Then Return False

        Select Case propertyName
            Case "TopVerticalCover"
                SetTextBoxDouble(oneTextBox, propertyName, GetType(TendonLayoutDataPrecastBoxViewModel), cReflectionHelper.GetPropertyName(Of TendonLayoutDataPrecastBoxViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.TopVerticalCover), OneFrameSection.TendonLayoutData(1).TopCoverThickness, _TopVerticalCover)
                Return True
            Case "TopHorizontalLocationFromCenter"
                SetTextBoxDouble(oneTextBox, propertyName, GetType(TendonLayoutDataPrecastBoxViewModel), cReflectionHelper.GetPropertyName(Of TendonLayoutDataPrecastBoxViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.TopHorizontalLocationFromCenter), OneFrameSection.TendonLayoutData(1).TopHorizFromCenter, _TopHorizontalLocationFromCenter)
                Return True
            Case "TopHorizontalSpacing"
                SetTextBoxDouble(oneTextBox, propertyName, GetType(TendonLayoutDataPrecastBoxViewModel), cReflectionHelper.GetPropertyName(Of TendonLayoutDataPrecastBoxViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.TopHorizontalSpacing), OneFrameSection.TendonLayoutData(1).TopHorizSpacing, _TopHorizontalSpacing)
                Return True
            Case "BottomVerticalCover"
                SetTextBoxDouble(oneTextBox, propertyName, GetType(TendonLayoutDataPrecastBoxViewModel), cReflectionHelper.GetPropertyName(Of TendonLayoutDataPrecastBoxViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.BottomVerticalCover), OneFrameSection.TendonLayoutData(1).BottomCoverThickness, _BottomVerticalCover)
                Return True
            Case "BottomVerticalSpacing"
                SetTextBoxDouble(oneTextBox, propertyName, GetType(TendonLayoutDataPrecastBoxViewModel), cReflectionHelper.GetPropertyName(Of TendonLayoutDataPrecastBoxViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.BottomVerticalSpacing), OneFrameSection.TendonLayoutData(1).BotVertSpacing, _BottomVerticalSpacing)
                Return True
            Case "BottomHorizontalLocationFromCenter"
                SetTextBoxDouble(oneTextBox, propertyName, GetType(TendonLayoutDataPrecastBoxViewModel), cReflectionHelper.GetPropertyName(Of TendonLayoutDataPrecastBoxViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.BottomHorizontalLocationFromCenter), OneFrameSection.TendonLayoutData(1).BotHorizFromCenter, _BottomHorizontalLocationFromCenter)
                Return True
            Case "BottomHorizontalSpacing"
                SetTextBoxDouble(oneTextBox, propertyName, GetType(TendonLayoutDataPrecastBoxViewModel), cReflectionHelper.GetPropertyName(Of TendonLayoutDataPrecastBoxViewModel, ViewModelBase.cValueDouble)(Function(obj) obj.BottomHorizontalSpacing), OneFrameSection.TendonLayoutData(1).TendonSpacing, _BottomHorizontalSpacing)
                Return True
            Case Else
                Return False
        End Select

    End Function

#End Region

#Region "Window Activated Event Handler"

    ''' <summary>
    ''' Wraps WindowActivated in a command whose CanExecute is always True.
    ''' </summary>
    Public ReadOnly Property WindowActivatedCommand() As WindowActivatedCommandDelegate
        Get
            Return New WindowActivatedCommandDelegate(AddressOf WindowActivated)
        End Get
    End Property

    Public Class WindowActivatedCommandDelegate
        Inherits DelegateCommand

        Public Sub New(ByVal action As System.Action)
            MyBase.New(action)
        End Sub

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Does its work on the first activation only. It draws the previews, which read the canvases'
    ''' actual sizes, then subscribes RefreshTendonLayout to each geometry value's PropertyChanged.
    ''' The flag stops repeated activations from adding duplicate handlers, which would rebuild the
    ''' grid several times per edit.
    ''' </summary>
    Private Sub WindowActivated()
        If windowInitialized = False Then
            RefreshImages(Nothing)
            ' A value still Nothing at this point gets no handler, so later edits to it do not
            ' rebuild the grid.
            If TopVerticalCover IsNot Nothing Then
                AddHandler TopVerticalCover.PropertyChanged, AddressOf RefreshTendonLayout
            End If
            If TopHorizontalLocationFromCenter IsNot Nothing Then
                AddHandler TopHorizontalLocationFromCenter.PropertyChanged, AddressOf RefreshTendonLayout
            End If
            If TopHorizontalSpacing IsNot Nothing Then
                AddHandler TopHorizontalSpacing.PropertyChanged, AddressOf RefreshTendonLayout
            End If
            If BottomHorizontalLocationFromCenter IsNot Nothing Then
                AddHandler BottomHorizontalLocationFromCenter.PropertyChanged, AddressOf RefreshTendonLayout
            End If
            If BottomHorizontalSpacing IsNot Nothing Then
                AddHandler BottomHorizontalSpacing.PropertyChanged, AddressOf RefreshTendonLayout
            End If
            If BottomVerticalCover IsNot Nothing Then
                AddHandler BottomVerticalCover.PropertyChanged, AddressOf RefreshTendonLayout
            End If
            If BottomVerticalSpacing IsNot Nothing Then
                AddHandler BottomVerticalSpacing.PropertyChanged, AddressOf RefreshTendonLayout
            End If

            windowInitialized = True
        End If
    End Sub

#End Region

End Class
End Namespace
