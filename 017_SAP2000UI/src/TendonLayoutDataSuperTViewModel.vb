' View model for a tendon layout dialog. It reads a frame section's first tendon layout record and
' builds the beam outline from the section's param values. It generates a grid of candidate
' straight-tendon positions, which a DataGrid shows with per-cell debond lengths, and draws start
' and end views of the section on two canvases. On OK it writes everything back. Construction
' clones the stored layout, load and pick data into working copies, loads saved values, builds the
' outline, then computes the grid and creates the view. SaveTendonPickData and ComputeTendonGrid
' convert between grid points and pick-data row and column numbers. After the first window
' activation, any edit to the seven cover and spacing values rebuilds the grid and carries debond
' entries over by those numbers.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Shapes
Imports ZENLELIX.Core.UI
Imports ZENLELIX.Core.UI.ViewModelBase
Imports CSIMDIForm
Imports CSIMDIForm.SAP2000Form
Imports cDisplayUnit = ZENLELIX.ZenvoTia.cDisplayUnit
Imports cI18N = ZENLELIX.ZenvoTia.cI18N
Imports cReflectionHelper = ZENLELIX.ZenvoTia.cReflectionHelper
Imports cUnits = ZENLELIX.ZenvoTia.cUnits
Imports eUnitsType = ZENLELIX.ZenvoTia.cDisplayUnit.eType
Imports fFormBaseZero = ZENLELIX.ZenvoTia.fFormBaseZero

Namespace SAP2000UI


''' <summary>
''' Members such as _View, ViewCancelled, _ActualViewAction, CreateView, GetTranslation and
''' SetTextBoxDouble come from the base chain. Only the section-specific layout, grid, drawing and
''' save logic is defined here.
''' </summary>
Public Class TendonLayoutDataSuperTViewModel
    Inherits TendonViewModelBase

    ''' <summary>
    ''' Backing objects for the seven grid inputs. Nothing in the constructor creates them, so they
    ''' stay Nothing until assigned. That is why GetSavedData and WindowActivated test each one
    ''' before use.
    ''' </summary>
    Private _TopVerticalCover As cValueDouble
    Private _TopHorizontalLocationFromCenter As cValueDouble
    Private _TopHorizontalSpacing As cValueDouble
    Private _BottomVerticalCover As cValueDouble
    Private _BottomVerticalSpacing As cValueDouble
    Private _BottomHorizontalLocationFromCenter As cValueDouble
    Private _BottomHorizontalSpacing As cValueDouble
    ''' <summary>
    ''' Working clones of the section's first layout record, its first tendon load and its pick
    ''' data. The section itself is changed only in SaveSharedData, so a cancelled dialog leaves it
    ''' as it was apart from the defaults set in the constructor.
    ''' </summary>
    Private _TendonLayoutData As S_TendonLayoutData
    Private _TendonLoad As S_TendonLoad
    Private _TendonPickData As S_TendonPickData
    ''' <summary>
    ''' Filled by UpdateTendonSectionNameList: entry k holds the 1-based SAPData.TendonProp index of
    ''' the k-th name in the sorted, alive-only name list.
    ''' </summary>
    Private _TendonSectionIndexList() As Integer
    ''' <summary>
    ''' _SectionPointsOuter is the outline that gets drawn. _SectionPointsOuterOpen always holds the
    ''' full 16-point outline and is the boundary used by IsPointInSection. _SectionPointsInner is
    ''' filled only for a closed flange and is excluded from containment.
    ''' </summary>
    Private _SectionPointsOuter As List(Of Point) = New List(Of Point)
    Private _SectionPointsOuterOpen As List(Of Point) = New List(Of Point)
    Private _SectionPointsInner As List(Of Point) = New List(Of Point)
    ''' <summary>
    ''' Canvases are looked up by name in the view's visual tree on the first RefreshImages call and
    ''' then reused.
    ''' </summary>
    Private _BackgroundCanvas1 As Canvas = Nothing
    Private _BackgroundCanvas2 As Canvas = Nothing
    ''' <summary>
    ''' Set on the first WindowActivated call so the initial drawing and the PropertyChanged
    ''' subscriptions happen once per view model.
    ''' </summary>
    Private windowInitialized As Boolean
    ''' <summary>
    ''' Absolute coordinate tolerance used when matching old pick-data coordinates to regenerated
    ''' grid points in ComputeTendonGrid.
    ''' </summary>
    Private tol As Double = 0.000001

#Region " Constructors "

    ''' <summary>
    ''' Prepares the section's first layout record (creating and defaulting it if needed), picks a
    ''' default load pattern, clones the record into working copies, and then builds outline, grid
    ''' and view.
    ''' </summary>
    Public Sub New(ByVal frameSection As SECTIONARRAY)
        SetViewAction(ZENLELIX.Core.UI.eViewAction.UnDefined)
        _OneFrameSection = frameSection

        _TendonSectionNameList = New List(Of String)

        ' ReDim to upper bound 1 gives slots 0 and 1. The code uses 1-based indexing throughout,
        ' so slot 0 stays unused.
        If _OneFrameSection.NumberTendonLayoutData < 1 Then
            _OneFrameSection.NumberTendonLayoutData = 1
            ReDim _OneFrameSection.TendonLayoutData(1)
            _OneFrameSection.TendonLayoutData(1).Initialize()
        End If

        ' A record with no saved layout is filled with section-based defaults before it is cloned.
        ' The working copies therefore never start from a blank layout.
        If Not _OneFrameSection.TendonLayoutData(1).SavedTendonLayoutExist Then
            _OneFrameSection.TendonLayoutData(1).InitializeForSection(_OneFrameSection)
        End If

        Dim LoadPatternIndex As Integer
        Dim PostTensionLoadPatternIndex As Integer

        ' Chooses a pattern only when none is set. The first alive pattern is the fallback, and
        ' the first alive prestress pattern wins and ends the scan. For example, with 1 not alive,
        ' 2 alive of another type and 3 alive prestress, the result is 3. With only 2 alive it is
        ' 2. With none alive it stays 0.
        If _OneFrameSection.TendonLayoutData(1).TendonLoads(1).LoadPattern = 0 Then
            For LoadPatternIndex = 1 To SAPData.NumberLoadPatterns
                If SAPData.LoadPattern(LoadPatternIndex).alive Then
                    If PostTensionLoadPatternIndex = 0 Then PostTensionLoadPatternIndex = LoadPatternIndex
                    If SAPData.LoadPattern(LoadPatternIndex).type = cEnumerations.eLoadPatternType.eLPTYPE_PRESTRESS Then
                        PostTensionLoadPatternIndex = LoadPatternIndex
                        Exit For
                    End If
                End If
            Next LoadPatternIndex
            _OneFrameSection.TendonLayoutData(1).TendonLoads(1).LoadPattern = PostTensionLoadPatternIndex
        End If

        ' Clones are taken after the defaults above are written, so the working copies include
        ' them. Edits to the clones do not touch the stored record until SaveSharedData.
        _TendonLayoutData = _OneFrameSection.TendonLayoutData(1).Clone
        _TendonLoad = _TendonLayoutData.TendonLoads(1).Clone
        _TendonPickData = _TendonLayoutData.PickData.Clone

        ' Order matters. GetSavedData fills the bound values, and GetSectionPoints must run before
        ' DoNewActions, whose ComputeTendonGrid calls IsPointInSection against the outline lists.
        GetSavedData()
        GetSectionPoints(_OneFrameSection)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Builds a view model without a section. No layout record is prepared here and the outline
    ''' lists stay empty, so grid and drawing have no geometry from this path.
    ''' </summary>
    Public Sub New(ByVal viewAction As ZENLELIX.Core.UI.eViewAction)
        SetViewAction(viewAction)
        _TendonSectionNameList = New List(Of String)
        DoNewActions()
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' UnDefined is replaced by the base default and Duplicate is treated as Create. Every other
    ''' action is kept as given.
    ''' </summary>
    Private Sub SetViewAction(ByVal viewAction As ZENLELIX.Core.UI.eViewAction)
        If viewAction = ZENLELIX.Core.UI.eViewAction.UnDefined Then viewAction = DefaultViewAction()
        If viewAction = ZENLELIX.Core.UI.eViewAction.Duplicate Then viewAction = ZENLELIX.Core.UI.eViewAction.Create

        _ActualViewAction = viewAction
    End Sub

    ''' <summary>
    ''' Fills the tendon section list first, subscribes to tendon property changes, then builds the
    ''' grid. Grid creation uses the stored record (equal to the working clone at this point) and
    ''' comes before CreateView, so the view binds to existing rows and columns.
    ''' </summary>
    Private Sub DoNewActions()
        UpdateTendonSectionNameList()
        AddHandler Events.TendonPropertiesChanged, AddressOf TendonPropertiesChanged
        ComputeTendonGrid(_TendonPickData, _OneFrameSection.TendonLayoutData(1))

        CreateView(ViewEnum.TendonLayoutDataSuperT, Nothing)

    End Sub

    ''' <summary>
    ''' Undoes the subscription added in DoNewActions so the shared event no longer holds this
    ''' instance.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        RemoveHandler Events.TendonPropertiesChanged, AddressOf TendonPropertiesChanged
    End Sub

#End Region

#Region " View Properties "

    Private _OneFrameSection As SECTIONARRAY
    Public Property OneFrameSection As SECTIONARRAY
        Get
            Return _OneFrameSection
        End Get
        Set(value As SECTIONARRAY)
            _OneFrameSection = value
        End Set
    End Property

    ''' <summary>
    ''' True when the section's param(22) equals 1. This switches GetSectionPoints to the closed
    ''' outline with an inner void, and lets DrawImage draw that void.
    ''' </summary>
    Private ReadOnly Property ClosedFlange As Boolean
        Get
            Return _OneFrameSection.param(22) = 1
        End Get
    End Property

    Private _TendonSectionNameList As List(Of String)
    Public ReadOnly Property TendonSectionNameList As List(Of String)
        Get
            Return _TendonSectionNameList
        End Get
    End Property

    Private _SelectedTendonSectionName As String
    Public Property SelectedTendonSectionName As String
        Get
            Return _SelectedTendonSectionName
        End Get
        Set(value As String)
            _SelectedTendonSectionName = value
        End Set
    End Property

    Private _DebondingDataSymmetrical As Boolean
    Public Property DebondingDataSymmetrical As Boolean
        Get
            Return _DebondingDataSymmetrical
        End Get
        Set(value As Boolean)
            _DebondingDataSymmetrical = value
        End Set
    End Property

    Private _DebondingDistanceType As eDistanceType
    Public Property DebondingDistanceType As eDistanceType
        Get
            Return _DebondingDistanceType
        End Get
        Set(value As eDistanceType)
            ' Writes the choice to the shared TendonViewModelBase.DebondDistanceType, seen by
            ' every instance. It then re-runs the grid cells in refresh mode and updates the grid
            ' heading, which carries a unit only in absolute mode.
            _DebondingDistanceType = value
            TendonViewModelBase.DebondDistanceType = value
            ValidateDataGridData(True)
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataSuperTViewModel, String)(Function(obj) obj.txtLayoutAndDebondingLengths))
        End Set
    End Property

    ''' <summary>
    ''' The seven length inputs share unit, converter and validation attributes. Their setters only
    ''' raise PropertyChanged. The grid is rebuilt instead by RefreshTendonLayout, which listens to
    ''' each value object's own PropertyChanged once WindowActivated has subscribed.
    ''' </summary>
    <UnitType(eUnitsType.Length)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule)})>
    Public Property TopVerticalCover As cValueDouble
        Get
            Return _TopVerticalCover
        End Get
        Set(value As cValueDouble)
            _TopVerticalCover = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataSuperTViewModel, cValueDouble)(Function(obj) obj.TopVerticalCover))
        End Set
    End Property

    <UnitType(eUnitsType.Length)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule)})>
    Public Property TopHorizontalLocationFromCenter As cValueDouble
        Get
            Return _TopHorizontalLocationFromCenter
        End Get
        Set(value As cValueDouble)
            _TopHorizontalLocationFromCenter = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataSuperTViewModel, cValueDouble)(Function(obj) obj.TopHorizontalLocationFromCenter))
        End Set
    End Property

    <UnitType(eUnitsType.Length)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule)})>
    Public Property TopHorizontalSpacing As cValueDouble
        Get
            Return _TopHorizontalSpacing
        End Get
        Set(value As cValueDouble)
            _TopHorizontalSpacing = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataSuperTViewModel, cValueDouble)(Function(obj) obj.TopHorizontalSpacing))
        End Set
    End Property

    <UnitType(eUnitsType.Length)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule)})>
    Public Property BottomVerticalCover As cValueDouble
        Get
            Return _BottomVerticalCover
        End Get
        Set(value As cValueDouble)
            _BottomVerticalCover = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataSuperTViewModel, cValueDouble)(Function(obj) obj.BottomVerticalCover))
        End Set
    End Property

    <UnitType(eUnitsType.Length)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule)})>
    Public Property BottomVerticalSpacing As cValueDouble
        Get
            Return _BottomVerticalSpacing
        End Get
        Set(value As cValueDouble)
            _BottomVerticalSpacing = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataSuperTViewModel, cValueDouble)(Function(obj) obj.BottomVerticalSpacing))
        End Set
    End Property

    <UnitType(eUnitsType.Length)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule)})>
    Public Property BottomHorizontalLocationFromCenter As cValueDouble
        Get
            Return _BottomHorizontalLocationFromCenter
        End Get
        Set(value As cValueDouble)
            _BottomHorizontalLocationFromCenter = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataSuperTViewModel, cValueDouble)(Function(obj) obj.BottomHorizontalLocationFromCenter))
        End Set
    End Property

    <UnitType(eUnitsType.Length)>
    <MultiValueConverter(GetType(TextBoxUnitConverter))>
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanZero_ValidationRule)})>
    Public Property BottomHorizontalSpacing As cValueDouble
        Get
            Return _BottomHorizontalSpacing
        End Get
        Set(value As cValueDouble)
            _BottomHorizontalSpacing = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataSuperTViewModel, cValueDouble)(Function(obj) obj.BottomHorizontalSpacing))
        End Set
    End Property

    Private _ColumnCollection As ObservableCollection(Of DataGridColumn)
    Public Property ColumnCollection As ObservableCollection(Of DataGridColumn)
        Get
            Return _ColumnCollection
        End Get
        Set(value As ObservableCollection(Of DataGridColumn))
            _ColumnCollection = value
        End Set
    End Property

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
    ''' The command is always enabled and redraws both canvases from the current outline and grid.
    ''' </summary>
    Private _RefreshImagesCommand As New ActionCommand(AddressOf RefreshImages, True)
    Public ReadOnly Property RefreshImagesCommand As ICommand
        Get
            Return _RefreshImagesCommand
        End Get
    End Property

    ''' <summary>
    ''' A new delegate is returned on every read, so bindings that read the property twice get two
    ''' distinct command objects.
    ''' </summary>
    Public ReadOnly Property DefineTendonSectionCommand As DefineTendonSectionCommandDelegate
        Get
            Return New DefineTendonSectionCommandDelegate(AddressOf DefineTendonSection)
        End Get
    End Property

    Public ReadOnly Property ModifyShowTendonLoadsCommand As ModifyShowTendonLoadsCommandDelegate
        Get
            Return New ModifyShowTendonLoadsCommandDelegate(AddressOf ModifyShowTendonLoads)
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.defineFrameSectionTendonBridgeSectionsSuperTBeamLayoutOfTendons
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.FrmTendonLayoutDataSuperT
        End Get
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "TendonLayoutDataSuperT"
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

    Public ReadOnly Property txtTopVerticalCover As String
        Get
            Return GetTranslation("Top Vertical Cover")
        End Get
    End Property

    Public ReadOnly Property txtTopHorizontalLocationFromCenter As String
        Get
            Return GetTranslation("Top Horizontal Location from Center")
        End Get
    End Property

    Public ReadOnly Property txtTopHorizontalSpacing As String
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

    Public ReadOnly Property txtLayoutAndDebondingLengths As String
        Get

            ' In absolute mode the translated pattern receives a display unit name. Relative
            ' distances are unitless, so their heading has none.
            If DebondingDistanceType = eDistanceType.Absolute Then
                Return String.Format(GetTranslation("Layout and Debonding Lengths ({0})"), cDisplayUnit.Name(CType(3, eUnitsType), False))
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

    ''' <summary>
    ''' Rebuilds the name list while asking to keep the current selection.
    ''' </summary>
    Private Sub TendonPropertiesChanged()
        UpdateTendonSectionNameList(_SelectedTendonSectionName)
    End Sub

    ''' <summary>
    ''' Lists only alive tendon properties, sorted, and keeps a mapping to their positions in
    ''' SAPData.TendonProp. It then chooses a selection and notifies the view of both the list and
    ''' the selection.
    ''' </summary>
    Private Sub UpdateTendonSectionNameList(Optional ByVal desiredSelectedName As String = "")
        Dim allTendonSectionNames As New List(Of String)

        _TendonSectionNameList.Clear()
        ' The callback refreshes SAPData's tendon property count and array before they are read.
        CallBackDefinitions.GetTendonProps.Invoke(SAPData.NumberTendonProps, SAPData.TendonProp)
        ' Every name, alive or not, goes into allTendonSectionNames in array order. Its zero-based
        ' position plus one is therefore the TendonProp index.
        For TendonLoadIndex As Integer = 1 To SAPData.NumberTendonProps
            allTendonSectionNames.Add(SAPData.TendonProp(TendonLoadIndex).name)
            If SAPData.TendonProp(TendonLoadIndex).alive Then
                _TendonSectionNameList.Add(SAPData.TendonProp(TendonLoadIndex).name)
            End If
        Next TendonLoadIndex
        ' Sorting happens after collection, so the display order differs from the TendonProp
        ' order. The index map below bridges the two.
        fFormBaseZero.SortListBoxLabels(_TendonSectionNameList)

        If _TendonSectionNameList.Count > 0 Then
            ' Example: TendonProp holds T1 (not alive), B and A. The sorted list is A, B, and the
            ' map becomes 3, 2. IndexOf returns the first match, so a duplicated name maps to its
            ' earliest entry.
            ReDim _TendonSectionIndexList(_TendonSectionNameList.Count - 1)
            For SectionIndex As Integer = 0 To _TendonSectionNameList.Count - 1
                _TendonSectionIndexList(SectionIndex) = allTendonSectionNames.IndexOf(_TendonSectionNameList(SectionIndex)) + 1
            Next SectionIndex
        Else
            ' With no alive properties the map still gets one element, left at 0.
            ReDim _TendonSectionIndexList(0)
        End If

        If _TendonSectionNameList.Count > 0 Then
            Dim newSelectedName As String = ""
            ' The desired name is taken first. A current selection that is still listed then
            ' overrides it, and if neither applies the first sorted name is used.
            If desiredSelectedName <> "" Then
                If _TendonSectionNameList.Contains(desiredSelectedName) Then
                    newSelectedName = desiredSelectedName
                End If
            End If

            If _SelectedTendonSectionName <> "" Then
                If _TendonSectionNameList.Contains(_SelectedTendonSectionName) Then
                    newSelectedName = _SelectedTendonSectionName
                End If
            End If

            If newSelectedName <> "" Then
                _SelectedTendonSectionName = newSelectedName
            Else
                _SelectedTendonSectionName = _TendonSectionNameList(0)
            End If
        Else
            ' With no alive tendon properties the selection becomes Nothing rather than an empty
            ' string.
            _SelectedTendonSectionName = Nothing
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataSuperTViewModel, List(Of String))(Function(obj) obj.TendonSectionNameList))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataSuperTViewModel, String)(Function(obj) obj.SelectedTendonSectionName))

    End Sub

    ''' <summary>
    ''' Builds the beam outline in section coordinates, with y = 0 at the bottom edge and y
    ''' increasing upward. The 16-point open outline has a top edge that dips toward the middle,
    ''' down to webDimensions(2) at x = 0. A closed flange adds a flat-topped outer outline and an
    ''' inner polygon.
    ''' </summary>
    Private Sub GetSectionPoints(ByVal frameSection As SECTIONARRAY)
        Dim sectionDimensions(8) As Double
        Dim webDimensions(5) As Double
        Dim baseFilletDimensions(2) As Double
        Dim outerPipeRadius(2) As Double
        Dim outerXCoords(16) As Double
        Dim outerYCoords(16) As Double

        ' Copies section params into 1-based local arrays. Slot 6 of sectionDimensions takes
        ' param(19) while slots 7 and 8 take params 6 and 7, so the slot numbers do not follow the
        ' param numbers.
        sectionDimensions(1) = frameSection.param(1)
        sectionDimensions(2) = frameSection.param(2)
        sectionDimensions(3) = frameSection.param(3)
        sectionDimensions(4) = frameSection.param(4)
        sectionDimensions(5) = frameSection.param(5)
        sectionDimensions(6) = frameSection.param(19)
        sectionDimensions(7) = frameSection.param(6)
        sectionDimensions(8) = frameSection.param(7)
        webDimensions(1) = frameSection.param(8)
        webDimensions(2) = frameSection.param(9)
        webDimensions(3) = frameSection.param(10)
        webDimensions(4) = frameSection.param(11)
        webDimensions(5) = frameSection.param(12)
        baseFilletDimensions(1) = frameSection.param(13)
        baseFilletDimensions(2) = frameSection.param(14)
        outerPipeRadius(1) = frameSection.param(15)
        outerPipeRadius(2) = frameSection.param(16)

        ' Rise over run of the sloped edge between the dip corner and the top edge. Example: sd1 =
        ' 2000, sd3 = 1000, web1 = 1500, web2 = 200, web3 = 300 gives (1500 - 500) / 500 = 2.
        Dim WebInSlope As Double = (webDimensions(1) - webDimensions(2) - webDimensions(3)) / ((sectionDimensions(1) - sectionDimensions(3)) / 2)

        ' The points run from the top-left tip (-sd7, web1) across the top, through the dip, to
        ' the right tip (sd8, web1). They then go down the right side to the bottom edge at
        ' ±sd2/2, y = 0, and back up the left side. Point 16 repeats point 1.
        outerXCoords(1) = -sectionDimensions(7)
        outerXCoords(2) = -sectionDimensions(1) / 2
        outerXCoords(3) = -sectionDimensions(3) / 2
        outerXCoords(4) = 0
        outerXCoords(5) = sectionDimensions(3) / 2
        outerXCoords(6) = sectionDimensions(1) / 2
        outerXCoords(7) = sectionDimensions(8)
        outerXCoords(8) = sectionDimensions(8) - sectionDimensions(6)
        ' The sloped web runs at WebInSlope. Dividing a height difference by it gives the matching
        ' horizontal offset, and sectionDimensions(4) adds a flat step at height web1 -
        ' baseFillet(2).
        outerXCoords(9) = sectionDimensions(2) / 2 + (webDimensions(1) - baseFilletDimensions(2) - webDimensions(4)) / WebInSlope + sectionDimensions(4)
        outerXCoords(10) = sectionDimensions(2) / 2 + (webDimensions(1) - baseFilletDimensions(2) - webDimensions(4)) / WebInSlope
        outerXCoords(11) = sectionDimensions(2) / 2
        outerXCoords(12) = -sectionDimensions(2) / 2
        outerXCoords(13) = -sectionDimensions(2) / 2 - (webDimensions(1) - baseFilletDimensions(2) - webDimensions(4)) / WebInSlope
        outerXCoords(14) = -sectionDimensions(2) / 2 - (webDimensions(1) - baseFilletDimensions(2) - webDimensions(4)) / WebInSlope - sectionDimensions(4)
        outerXCoords(15) = -sectionDimensions(7) + sectionDimensions(6)
        outerXCoords(16) = -sectionDimensions(7)

        outerYCoords(1) = webDimensions(1)
        outerYCoords(2) = webDimensions(1)
        outerYCoords(3) = webDimensions(2) + webDimensions(3)
        outerYCoords(4) = webDimensions(2)
        outerYCoords(5) = webDimensions(2) + webDimensions(3)
        outerYCoords(6) = webDimensions(1)
        outerYCoords(7) = webDimensions(1)
        outerYCoords(8) = webDimensions(1) - baseFilletDimensions(2)
        outerYCoords(9) = webDimensions(1) - baseFilletDimensions(2)
        outerYCoords(10) = webDimensions(1) - baseFilletDimensions(2) - webDimensions(4)
        outerYCoords(11) = 0
        outerYCoords(12) = 0
        outerYCoords(13) = webDimensions(1) - baseFilletDimensions(2) - webDimensions(4)
        outerYCoords(14) = webDimensions(1) - baseFilletDimensions(2)
        outerYCoords(15) = webDimensions(1) - baseFilletDimensions(2)
        outerYCoords(16) = webDimensions(1)

        Dim index As Integer
        ' The open outline is always stored. The same 16 points are also the drawn outline only
        ' when the flange is open.
        For index = 1 To 16
            If Not ClosedFlange Then
                _SectionPointsOuter.Add(New Point(outerXCoords(index), outerYCoords(index)))
            End If
            _SectionPointsOuterOpen.Add(New Point(outerXCoords(index), outerYCoords(index)))
        Next

        ' For a closed flange the drawn outline skips the dip. Its 11 points run straight from the
        ' left tip to the right tip along y = web1, then follow the same underside as the open
        ' outline.
        If ClosedFlange Then
            outerXCoords(1) = -sectionDimensions(7)
            outerXCoords(2) = sectionDimensions(8)
            outerXCoords(3) = sectionDimensions(8) - sectionDimensions(6)
            outerXCoords(4) = sectionDimensions(2) / 2 + (webDimensions(1) - baseFilletDimensions(2) - webDimensions(4)) / WebInSlope + sectionDimensions(4)
            outerXCoords(5) = sectionDimensions(2) / 2 + (webDimensions(1) - baseFilletDimensions(2) - webDimensions(4)) / WebInSlope
            outerXCoords(6) = sectionDimensions(2) / 2
            outerXCoords(7) = -sectionDimensions(2) / 2
            outerXCoords(8) = -sectionDimensions(2) / 2 - (webDimensions(1) - baseFilletDimensions(2) - webDimensions(4)) / WebInSlope
            outerXCoords(9) = -sectionDimensions(2) / 2 - (webDimensions(1) - baseFilletDimensions(2) - webDimensions(4)) / WebInSlope - sectionDimensions(4)
            outerXCoords(10) = -sectionDimensions(7) + sectionDimensions(6)
            outerXCoords(11) = -sectionDimensions(7)

            outerYCoords(1) = webDimensions(1)
            outerYCoords(2) = webDimensions(1)
            outerYCoords(3) = webDimensions(1) - baseFilletDimensions(2)
            outerYCoords(4) = webDimensions(1) - baseFilletDimensions(2)
            outerYCoords(5) = webDimensions(1) - baseFilletDimensions(2) - webDimensions(4)
            outerYCoords(6) = 0
            outerYCoords(7) = 0
            outerYCoords(8) = webDimensions(1) - baseFilletDimensions(2) - webDimensions(4)
            outerYCoords(9) = webDimensions(1) - baseFilletDimensions(2)
            outerYCoords(10) = webDimensions(1) - baseFilletDimensions(2)
            outerYCoords(11) = webDimensions(1)

            For index = 1 To 11
                _SectionPointsOuter.Add(New Point(outerXCoords(index), outerYCoords(index)))
            Next

            ' The inner polygon starts at the dip bottom (0, web2), follows the dip up to (sd3/2,
            ' web2 + web3), and continues along the web slope to height web1 - baseFillet(2) -
            ' web4. It steps over by sectionDimensions(4) at web1 - baseFillet(2) and mirrors back
            ' on the left.
            Dim innerXCoords(8) As Double
            Dim innerYCoords(8) As Double

            innerXCoords(1) = 0
            innerXCoords(2) = sectionDimensions(3) / 2
            innerXCoords(3) = sectionDimensions(3) / 2 + (webDimensions(1) - baseFilletDimensions(2) - webDimensions(4) - webDimensions(2) - webDimensions(3)) / WebInSlope
            innerXCoords(4) = sectionDimensions(3) / 2 + (webDimensions(1) - baseFilletDimensions(2) - webDimensions(4) - webDimensions(2) - webDimensions(3)) / WebInSlope - sectionDimensions(4)
            innerXCoords(5) = -sectionDimensions(3) / 2 - (webDimensions(1) - baseFilletDimensions(2) - webDimensions(4) - webDimensions(2) - webDimensions(3)) / WebInSlope + sectionDimensions(4)
            innerXCoords(6) = -sectionDimensions(3) / 2 - (webDimensions(1) - baseFilletDimensions(2) - webDimensions(4) - webDimensions(2) - webDimensions(3)) / WebInSlope
            innerXCoords(7) = -sectionDimensions(3) / 2
            innerXCoords(8) = 0

            innerYCoords(1) = webDimensions(2)
            innerYCoords(2) = webDimensions(2) + webDimensions(3)
            innerYCoords(3) = webDimensions(1) - baseFilletDimensions(2) - webDimensions(4)
            innerYCoords(4) = webDimensions(1) - baseFilletDimensions(2)
            innerYCoords(5) = webDimensions(1) - baseFilletDimensions(2)
            innerYCoords(6) = webDimensions(1) - baseFilletDimensions(2) - webDimensions(4)
            innerYCoords(7) = webDimensions(2) + webDimensions(3)
            innerYCoords(8) = webDimensions(2)

            For index = 1 To 8
                _SectionPointsInner.Add(New Point(innerXCoords(index), innerYCoords(index)))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the bound values and the grid's debond entries into the working clones, then writes
    ''' clones of them into the section's first layout record. It requires the seven value objects
    ''' to be set, since it reads their Value.
    ''' </summary>
    Protected Sub SaveSharedData()
        _TendonLayoutData.TendonSectionName = SelectedTendonSectionName
        _TendonLayoutData.TopCoverThickness = TopVerticalCover.Value
        _TendonLayoutData.TopHorizFromCenter = TopHorizontalLocationFromCenter.Value
        _TendonLayoutData.TopHorizSpacing = TopHorizontalSpacing.Value
        _TendonLayoutData.BottomCoverThickness = BottomVerticalCover.Value
        _TendonLayoutData.BotHorizFromCenter = BottomHorizontalLocationFromCenter.Value
        _TendonLayoutData.BotVertSpacing = BottomVerticalSpacing.Value
        _TendonLayoutData.TendonSpacing = BottomHorizontalSpacing.Value
        _TendonLayoutData.DebondingDataSymmetrical = DebondingDataSymmetrical

        ' Stored as a flag: any type other than Absolute is saved as relative.
        If DebondingDistanceType = eDistanceType.Absolute Then
            _TendonLayoutData.IsDebondingDistanceRelative = False
        Else
            _TendonLayoutData.IsDebondingDistanceRelative = True

        End If
        ' _TendonPickData is rebuilt from the current grid rows, so the grid must exist and hold
        ' the final edits.
        SaveTendonPickData(_TendonPickData)
        _TendonPickData.SavedTendonsExist = True
        ' The layout clone replaces the whole record first. PickData and TendonLoads(1) are
        ' overwritten afterwards, and reversing the order would let the layout clone's older
        ' copies win.
        _OneFrameSection.TendonLayoutData(1) = _TendonLayoutData.Clone
        _OneFrameSection.TendonLayoutData(1).PickData = _TendonPickData.Clone
        _OneFrameSection.TendonLayoutData(1).TendonLoads(1) = _TendonLoad.Clone
    End Sub


    ''' <summary>
    ''' Converts grid points that carry a start debond length into 1-based pick-data arrays. Each
    ''' entry gets coordinates, debond lengths, a row number counted from the bottom and a signed
    ''' column number (negative left of x = 0).
    ''' </summary>
    Private Sub SaveTendonPickData(ByRef pickData As S_TendonPickData)


        Dim straightTendonNumber As Integer

        Dim leftSideNumber As Integer
        Dim rightSideNumber As Integer
        ' Per-row totals of points left of and right of x = 0. The second pass needs them to
        ' number the last four columns.
        Dim leftSideTotalNumber(TendonRows.Count - 1) As Integer
        Dim rightSideTotalNumber(TendonRows.Count - 1) As Integer
        Dim pointX As Double
        Dim pointY As Double

        ' The first pass only counts. A point is recorded when it is Available and
        ' DebondLengthStart is not Nothing, and x exactly 0 counts as right.
        For row As Integer = 0 To TendonRows.Count - 1
            For col As Integer = 0 To TendonRows(row).Points.Count - 1
                If TendonRows(row).Points(col).X < 0 Then 'left of center
                    leftSideTotalNumber(row) += 1
                Else
                    rightSideTotalNumber(row) += 1
                End If
                If TendonRows(row).Points(col).Available Then
                    If TendonRows(row).Points(col).DebondLengthStart IsNot Nothing Then
                        straightTendonNumber += 1
                    End If
                End If
            Next col
        Next row


        ' Arrays get upper bound equal to the count, so entries 1..n are used and slot 0 stays
        ' empty. With no recorded points each array has just slot 0.
        ReDim pickData.StraightTendonLeftX(straightTendonNumber)
        ReDim pickData.StraightTendonLeftY(straightTendonNumber)
        ReDim pickData.StraightTendonMiddleX(straightTendonNumber)
        ReDim pickData.StraightTendonMiddleY(straightTendonNumber)
        ReDim pickData.StraightTendonRightX(straightTendonNumber)
        ReDim pickData.StraightTendonRightY(straightTendonNumber)
        ReDim pickData.DebondedTendonLeftLength(straightTendonNumber)
        ReDim pickData.DebondedTendonRightLength(straightTendonNumber)
        ReDim pickData.StraightTendonRow(straightTendonNumber)
        ReDim pickData.StraightTendonColumn(straightTendonNumber)

        ' The counter restarts so the second pass can fill slots 1..n in the same order it
        ' counted.
        straightTendonNumber = 0

        ' TendonRows(0) is the top row, because ComputeTendonGrid adds rows from the highest
        ' RowIndex down. Walking backward therefore records bottom rows first.
        For row As Integer = TendonRows.Count - 1 To 0 Step -1
            leftSideNumber = 0
            rightSideNumber = 0
            For col As Integer = 0 To TendonRows(row).Points.Count - 1
                pointX = TendonRows(row).Points(col).X
                pointY = TendonRows(row).Points(col).Y
                If pointX < 0 Then 'left of center
                    leftSideNumber += 1
                Else
                    rightSideNumber += 1
                End If
                If TendonRows(row).Points(col).Available Then
                    If TendonRows(row).Points(col).DebondLengthStart IsNot Nothing Then
                        straightTendonNumber += 1

                        ' Left, middle and right stations all get the same point, so each recorded
                        ' tendon keeps one position along the member.
                        pickData.StraightTendonLeftX(straightTendonNumber) = pointX
                        pickData.StraightTendonLeftY(straightTendonNumber) = pointY
                        pickData.StraightTendonMiddleX(straightTendonNumber) = pointX
                        pickData.StraightTendonMiddleY(straightTendonNumber) = pointY
                        pickData.StraightTendonRightX(straightTendonNumber) = pointX
                        pickData.StraightTendonRightY(straightTendonNumber) = pointY
                        pickData.DebondedTendonLeftLength(straightTendonNumber) = TendonRows(row).Points(col).DebondLengthStart
                        pickData.DebondedTendonRightLength(straightTendonNumber) = TendonRows(row).Points(col).DebondLengthEnd
                        ' Count - row restores the grid's RowIndex. With 10 rows, TendonRows(9)
                        ' gives 1 and TendonRows(0) gives 10.
                        pickData.StraightTendonRow(straightTendonNumber) = TendonRows.Count - row

                        ' The last four points are the top-layout positions. Example with 10
                        ' points, 5 left and 5 right: indices 6..9 get -5, -4, 4, 5 and regular
                        ' indices 0..5 get -3, -2, -1, 1, 2, 3. ComputeTendonGrid decodes exactly
                        ' these numbers.
                        If col = TendonRows(row).Points.Count - 1 Then
                            pickData.StraightTendonColumn(straightTendonNumber) = rightSideTotalNumber(row)
                        ElseIf col = TendonRows(row).Points.Count - 2 Then
                            pickData.StraightTendonColumn(straightTendonNumber) = rightSideTotalNumber(row) - 1
                        ElseIf col = TendonRows(row).Points.Count - 3 Then
                            pickData.StraightTendonColumn(straightTendonNumber) = -leftSideTotalNumber(row) + 1
                        ElseIf col = TendonRows(row).Points.Count - 4 Then
                            pickData.StraightTendonColumn(straightTendonNumber) = -leftSideTotalNumber(row)
                        Else
                            ' leftSideNumber already includes this point. With 5 on the left, the
                            ' first left point gets -5 + 1 + 1 = -3, and the right side simply
                            ' counts 1, 2, 3.
                            If pointX < 0 Then
                                pickData.StraightTendonColumn(straightTendonNumber) = -leftSideTotalNumber(row) + 1 + leftSideNumber
                            Else
                                pickData.StraightTendonColumn(straightTendonNumber) = rightSideNumber
                            End If
                        End If
                    End If
                End If
            Next col
        Next row


    End Sub

    ''' <summary>
    ''' Loads the working layout into the bound properties. The seven value objects are updated only
    ''' if they already exist.
    ''' </summary>
    Private Sub GetSavedData()

        SelectedTendonSectionName = _TendonLayoutData.TendonSectionName
        DebondingDataSymmetrical = _TendonLayoutData.DebondingDataSymmetrical
        ' Setting DebondingDistanceType runs its setter. At construction TendonRows is still
        ' Nothing, so its grid refresh does nothing.
        If _TendonLayoutData.IsDebondingDistanceRelative Then
            DebondingDistanceType = eDistanceType.Relative

        Else
            DebondingDistanceType = eDistanceType.Absolute

        End If
        If (_BottomHorizontalLocationFromCenter IsNot Nothing) Then _BottomHorizontalLocationFromCenter.Value = _TendonLayoutData.BotHorizFromCenter
        If (_BottomHorizontalSpacing IsNot Nothing) Then _BottomHorizontalSpacing.Value = _TendonLayoutData.TendonSpacing
        If (_BottomVerticalCover IsNot Nothing) Then _BottomVerticalCover.Value = _TendonLayoutData.BottomCoverThickness
        If (_BottomVerticalSpacing IsNot Nothing) Then _BottomVerticalSpacing.Value = _TendonLayoutData.BotVertSpacing
        If (_TopHorizontalLocationFromCenter IsNot Nothing) Then _TopHorizontalLocationFromCenter.Value = _TendonLayoutData.TopHorizFromCenter
        If (_TopHorizontalSpacing IsNot Nothing) Then _TopHorizontalSpacing.Value = _TendonLayoutData.TopHorizSpacing
        If (_TopVerticalCover IsNot Nothing) Then _TopVerticalCover.Value = _TendonLayoutData.TopCoverThickness

    End Sub


    ''' <summary>
    ''' Builds TendonRows and the DataGrid columns from the layout values, tests each candidate
    ''' against the section, and restores debond lengths from pickData by row and column number.
    ''' Pick data from the section or from RefreshTendonLayout goes through the same path.
    ''' </summary>
    Private Sub ComputeTendonGrid(ByVal pickData As S_TendonPickData, ByVal tendonLayoutData As S_TendonLayoutData)

        Dim numOfRows As Integer
        Dim numOfColumns As Integer

        With _OneFrameSection
            Dim endCover, sideCover, slope As Double

            ' Height available for bottom rows: the outline's dip-corner height (param 9 + param
            ' 10) minus the bottom cover and half a vertical spacing.
            endCover = .param(9) + .param(10) - tendonLayoutData.BottomCoverThickness - 0.5 * tendonLayoutData.BotVertSpacing   'top fillet
            ' The same web slope as WebInSlope in GetSectionPoints, built from the same params.
            slope = (.param(8) - .param(9) - .param(10)) / ((.param(1) - .param(3)) / 2)

            ' Horizontal room for regular columns on each side: half of the bottom width plus the
            ' web's run over endCover, minus the bottom offset from center and half a spacing.
            sideCover = 0.5 * (.param(2) + endCover / slope) - tendonLayoutData.BotHorizFromCenter - 0.5 * tendonLayoutData.TendonSpacing
            ' Example: corner height 500, bottom cover 50, vertical spacing 50 gives endCover =
            ' 425 and rows = floor(8.5) + 2 = 10. The extra row beyond the bottom rows is the top
            ' row.
            numOfRows = CInt(Math.Floor(endCover / tendonLayoutData.BotVertSpacing) + 2)

            ' Always even. Example: param(2) = 600, slope 2, endCover 425, bottom offset 25,
            ' spacing 50 gives sideCover = 406.25 - 50 = 356.25 and columns = 2 × (7 + 3) = 20.
            ' That is 8 regular columns per side plus 4 top-layout columns.
            numOfColumns = 2 * (CInt(Math.Floor(sideCover / tendonLayoutData.TendonSpacing)) + 3)

            ' Existing collections are cleared rather than replaced, so bindings keep the same
            ' instances.
            If TendonRows Is Nothing Then
                TendonRows = New ObservableCollection(Of TendonRow)
            Else
                TendonRows.Clear()
            End If


            'Record the left side number and right side number in ColumnLeftSideTotalNumber and ColumnRightSideTotalNumber
            Dim ColumnLeftSideTotalNumber(numOfRows) As Integer
            ' Indexed by RowIndex (1 = bottom). Slot 0 is unused. The totals count points by sign
            ' of x, for decoding pick-data columns below.
            Dim ColumnRightSideTotalNumber(numOfRows) As Integer

            ' Rows are added from the top row down, so TendonRows(0) is RowIndex = numOfRows.
            For RowIndex As Integer = numOfRows To 1 Step -1
                Dim newRow As New TendonRow
                Dim TendonLocationY, TendonLocationX As Double
                ' Header letters count from the bottom: RowIndex 1 gives "A".
                newRow.Header = Convert.ToChar(64 + RowIndex)
                ' The top row sits TopCoverThickness below the outline's top edge (param 8). Lower
                ' rows climb from the bottom cover in steps of BotVertSpacing.
                If RowIndex = numOfRows Then
                    TendonLocationY = _OneFrameSection.param(8) - tendonLayoutData.TopCoverThickness
                Else
                    TendonLocationY = tendonLayoutData.BottomCoverThickness + tendonLayoutData.BotVertSpacing * (RowIndex - 1)
                End If
                ' The last four columns hold the top layout at ±TopHorizFromCenter and
                ' ±(TopHorizFromCenter + TopHorizSpacing). The rest form a regular grid symmetric
                ' about x = 0.
                For ColIndex As Integer = 1 To numOfColumns
                    If ColIndex = numOfColumns Then
                        TendonLocationX = tendonLayoutData.TopHorizFromCenter + tendonLayoutData.TopHorizSpacing
                    ElseIf ColIndex = numOfColumns - 1 Then
                        TendonLocationX = tendonLayoutData.TopHorizFromCenter
                    ElseIf ColIndex = numOfColumns - 2 Then
                        TendonLocationX = -tendonLayoutData.TopHorizFromCenter
                    ElseIf ColIndex = numOfColumns - 3 Then
                        TendonLocationX = -tendonLayoutData.TopHorizFromCenter - tendonLayoutData.TopHorizSpacing
                    ElseIf ColIndex <= 0.5 * numOfColumns - 2 Then
                        TendonLocationX = -((0.5 * numOfColumns - 3) * tendonLayoutData.TendonSpacing + tendonLayoutData.BotHorizFromCenter) + (ColIndex - 1) * tendonLayoutData.TendonSpacing
                    Else
                        ' Right regular columns run from BotHorizFromCenter outward. With 20
                        ' columns, columns 9..16 give BH through BH + 7s.
                        TendonLocationX = tendonLayoutData.BotHorizFromCenter + (ColIndex - (0.5 * numOfColumns - 1)) * tendonLayoutData.TendonSpacing
                    End If

                    ' A point at exactly x = 0 is counted as right, the same rule
                    ' SaveTendonPickData uses.
                    If TendonLocationX < 0 Then
                        'When x-coordinate is less than 0, it means the point is located in the left, otherwise right
                        ColumnLeftSideTotalNumber(RowIndex) += 1
                    Else
                        ColumnRightSideTotalNumber(RowIndex) += 1
                    End If

                    Dim newPoint As TendonPoint

                    ' The top row checks only its four top-layout positions, with zero cover.
                    ' Those inside get the four-argument form with empty debond lengths, and every
                    ' other position in the row uses the two-argument form.
                    If RowIndex = numOfRows Then
                        If ColIndex < numOfColumns - 3 Then
                            newPoint = New TendonPoint(TendonLocationX, TendonLocationY)
                        Else
                            If IsPointInSection(TendonLocationX, TendonLocationY, 0) Then
                                newPoint = New TendonPoint(TendonLocationX, TendonLocationY, Nothing, Nothing)
                            Else
                                newPoint = New TendonPoint(TendonLocationX, TendonLocationY)
                            End If
                        End If
                    Else
                        ' Lower rows check only regular columns and require half a tendon spacing
                        ' of clearance from the outline. Their top-layout positions always use the
                        ' two-argument form.
                        If ColIndex < numOfColumns - 3 Then
                            If IsPointInSection(TendonLocationX, TendonLocationY, 0.5 * tendonLayoutData.TendonSpacing) Then
                                newPoint = New TendonPoint(TendonLocationX, TendonLocationY, Nothing, Nothing)
                            Else
                                newPoint = New TendonPoint(TendonLocationX, TendonLocationY)
                            End If
                        Else
                            newPoint = New TendonPoint(TendonLocationX, TendonLocationY)
                        End If
                    End If
                    newRow.Points.Add(newPoint)
                Next

                TendonRows.Add(newRow)
            Next
            ' now with the points filled, need to find the debond lengths for the tendons
            ' go through the existing definitions and see if there is a record

            If pickData.StraightTendonRow.Count <> pickData.StraightTendonLeftX.Count Then
                ' Reached when the row array's length differs from the coordinate array's. Row and
                ' column numbers are then rebuilt by matching each stored left coordinate to an
                ' Available grid point within tol.
                ReDim pickData.StraightTendonRow(pickData.StraightTendonLeftX.Count - 1)
                ReDim pickData.StraightTendonColumn(pickData.StraightTendonLeftX.Count - 1)
                Dim found As Boolean
                ' Slot 0 is skipped, following the 1-based layout. An entry with no match keeps
                ' row 0 and is ignored by the restore loop below.
                For index As Integer = 1 To pickData.StraightTendonLeftX.Count - 1
                    found = False
                    For i = 0 To TendonRows.Count - 1
                        For j As Integer = 0 To TendonRows(i).Points.Count - 1
                            ' The scan runs from the top row down and stops at the first match, so
                            ' coincident points resolve to the higher row.
                            If TendonRows(i).Points(j).Available AndAlso
                               Math.Abs(TendonRows(i).Points(j).X - pickData.StraightTendonLeftX(index)) < tol AndAlso
                               Math.Abs(TendonRows(i).Points(j).Y - pickData.StraightTendonLeftY(index)) < tol Then
                                ' this point matches
                                pickData.StraightTendonRow(index) = TendonRows.Count - i
                                ' Columns here use half the row's point count instead of per-side
                                ' totals. With 10 points, j = 9, 8, 7, 6 give 5, 4, -4, -5, and j
                                ' = 0..5 give -3, -2, -1, 1, 2, 3.
                                If j = TendonRows(i).Points.Count - 1 Then
                                    pickData.StraightTendonColumn(index) = CInt(TendonRows(i).Points.Count / 2)
                                ElseIf j = TendonRows(i).Points.Count - 2 Then
                                    pickData.StraightTendonColumn(index) = CInt(TendonRows(i).Points.Count / 2) - 1
                                ElseIf j = TendonRows(i).Points.Count - 3 Then
                                    pickData.StraightTendonColumn(index) = -CInt(TendonRows(i).Points.Count / 2) + 1
                                ElseIf j = TendonRows(i).Points.Count - 4 Then
                                    pickData.StraightTendonColumn(index) = -CInt(TendonRows(i).Points.Count / 2)
                                ElseIf j + 1 <= (TendonRows(i).Points.Count - 4) / 2 Then
                                    pickData.StraightTendonColumn(index) = -(CInt((TendonRows(i).Points.Count - 4) / 2) - j)
                                Else
                                    pickData.StraightTendonColumn(index) = j + 1 - CInt((TendonRows(i).Points.Count - 4) / 2)
                                End If
                                found = True
                                Exit For
                            End If
                        Next
                        If found Then
                            Exit For
                        End If
                    Next
                Next
            End If

            ' Writes each recorded debond pair onto its grid point. The row must lie in
            ' 1..TendonRows.Count, so unmatched entries and rows that no longer exist are skipped.
            Dim tendonColNum As Integer
            For index As Integer = 1 To pickData.StraightTendonRow.Count - 1
                If TendonRows.Count >= pickData.StraightTendonRow(index) AndAlso pickData.StraightTendonRow(index) > 0 Then
                    tendonColNum = pickData.StraightTendonColumn(index)
                    ' Negative numbers address left points. The largest magnitude is the
                    ' fourth-last point and one less is the third-last; smaller magnitudes map to
                    ' regular left columns.
                    If (tendonColNum < 0) Then
                        tendonColNum = Math.Abs(tendonColNum)
                        If tendonColNum = ColumnLeftSideTotalNumber(pickData.StraightTendonRow(index)) Then
                            TendonRows(TendonRows.Count - pickData.StraightTendonRow(index)).Points(ColumnLeftSideTotalNumber(pickData.StraightTendonRow(index)) + ColumnRightSideTotalNumber(pickData.StraightTendonRow(index)) - 4).DebondLengthStart = pickData.DebondedTendonLeftLength(index)
                            TendonRows(TendonRows.Count - pickData.StraightTendonRow(index)).Points(ColumnLeftSideTotalNumber(pickData.StraightTendonRow(index)) + ColumnRightSideTotalNumber(pickData.StraightTendonRow(index)) - 4).DebondLengthEnd = pickData.DebondedTendonRightLength(index)
                        ElseIf tendonColNum = ColumnLeftSideTotalNumber(pickData.StraightTendonRow(index)) - 1 Then
                            TendonRows(TendonRows.Count - pickData.StraightTendonRow(index)).Points(ColumnLeftSideTotalNumber(pickData.StraightTendonRow(index)) + ColumnRightSideTotalNumber(pickData.StraightTendonRow(index)) - 3).DebondLengthStart = pickData.DebondedTendonLeftLength(index)
                            TendonRows(TendonRows.Count - pickData.StraightTendonRow(index)).Points(ColumnLeftSideTotalNumber(pickData.StraightTendonRow(index)) + ColumnRightSideTotalNumber(pickData.StraightTendonRow(index)) - 3).DebondLengthEnd = pickData.DebondedTendonRightLength(index)
                        ElseIf tendonColNum <= ColumnLeftSideTotalNumber(pickData.StraightTendonRow(index)) Then
                            ' With 5 points left and 5 right, column -3 maps to index 5 - 3 - 2 =
                            ' 0 and column -1 to index 2. A magnitude above the row's left total
                            ' matches no branch and is dropped.
                            TendonRows(TendonRows.Count - pickData.StraightTendonRow(index)).Points(ColumnLeftSideTotalNumber(pickData.StraightTendonRow(index)) - tendonColNum - 2).DebondLengthStart = pickData.DebondedTendonLeftLength(index)
                            TendonRows(TendonRows.Count - pickData.StraightTendonRow(index)).Points(ColumnLeftSideTotalNumber(pickData.StraightTendonRow(index)) - tendonColNum - 2).DebondLengthEnd = pickData.DebondedTendonRightLength(index)
                        End If
                    Else
                        ' Positive numbers mirror the left side: the right total maps to the last
                        ' point and one less to the second-last.
                        If tendonColNum = ColumnRightSideTotalNumber(pickData.StraightTendonRow(index)) Then
                            TendonRows(TendonRows.Count - pickData.StraightTendonRow(index)).Points(ColumnLeftSideTotalNumber(pickData.StraightTendonRow(index)) + ColumnRightSideTotalNumber(pickData.StraightTendonRow(index)) - 1).DebondLengthStart = pickData.DebondedTendonLeftLength(index)
                            TendonRows(TendonRows.Count - pickData.StraightTendonRow(index)).Points(ColumnLeftSideTotalNumber(pickData.StraightTendonRow(index)) + ColumnRightSideTotalNumber(pickData.StraightTendonRow(index)) - 1).DebondLengthEnd = pickData.DebondedTendonRightLength(index)
                        ElseIf tendonColNum = ColumnRightSideTotalNumber(pickData.StraightTendonRow(index)) - 1 Then
                            TendonRows(TendonRows.Count - pickData.StraightTendonRow(index)).Points(ColumnLeftSideTotalNumber(pickData.StraightTendonRow(index)) + ColumnRightSideTotalNumber(pickData.StraightTendonRow(index)) - 2).DebondLengthStart = pickData.DebondedTendonLeftLength(index)
                            TendonRows(TendonRows.Count - pickData.StraightTendonRow(index)).Points(ColumnLeftSideTotalNumber(pickData.StraightTendonRow(index)) + ColumnRightSideTotalNumber(pickData.StraightTendonRow(index)) - 2).DebondLengthEnd = pickData.DebondedTendonRightLength(index)
                        ElseIf tendonColNum <= ColumnRightSideTotalNumber(pickData.StraightTendonRow(index)) Then
                            ' With 5 points left and 5 right, column 1 maps to index 5 + 1 - 3 = 3
                            ' and column 3 to index 5. Numbers above the right total are dropped.
                            TendonRows(TendonRows.Count - pickData.StraightTendonRow(index)).Points(ColumnLeftSideTotalNumber(pickData.StraightTendonRow(index)) + tendonColNum - 3).DebondLengthStart = pickData.DebondedTendonLeftLength(index)
                            TendonRows(TendonRows.Count - pickData.StraightTendonRow(index)).Points(ColumnLeftSideTotalNumber(pickData.StraightTendonRow(index)) + tendonColNum - 3).DebondLengthEnd = pickData.DebondedTendonRightLength(index)
                        End If
                    End If

                End If
            Next

            ' Columns are rebuilt to match the new point count. Each binds to a fixed Points
            ' index, so column order alone decides display order.
            If ColumnCollection Is Nothing Then
                ColumnCollection = New ObservableCollection(Of DataGridColumn)
            Else
                ColumnCollection.Clear()
            End If
            ' The two left top-layout points (indices n-4 and n-3) come first, headed by their
            ' 1-based column numbers.
            ColumnCollection.Add(GetColumn((numOfColumns - 3).ToString, String.Format("Points[{0}]", (numOfColumns - 4).ToString)))
            ColumnCollection.Add(GetColumn((numOfColumns - 2).ToString, String.Format("Points[{0}]", (numOfColumns - 3).ToString)))

            ' Regular columns follow in grid order, with header k bound to Points[k-1].
            For columnIndex As Integer = 1 To numOfColumns - 4
                ColumnCollection.Add(GetColumn(columnIndex.ToString, String.Format("Points[{0}]", (columnIndex - 1).ToString)))
            Next

            ' The two right top-layout points come last, giving left-to-right order when the top
            ' positions lie outside the regular ones.
            ColumnCollection.Add(GetColumn((numOfColumns - 1).ToString, String.Format("Points[{0}]", (numOfColumns - 2).ToString)))
            ColumnCollection.Add(GetColumn(numOfColumns.ToString, String.Format("Points[{0}]", (numOfColumns - 1).ToString)))


        End With
    End Sub

    ''' <summary>
    ''' A point passes when it is strictly inside the open outline with at least cover clearance
    ''' from its vertices and edges. When an inner polygon exists, the point must also not lie
    ''' inside or on it.
    ''' </summary>
    Private Function IsPointInSection(ByVal ptX As Double, ByVal ptY As Double, ByVal cover As Double) As Boolean

        Dim nPtVertexCoordinates As Integer = _SectionPointsOuterOpen.Count

        ' PointInPoly reads vertices 1..n, so the arrays are filled 1-based. Slot 0 and the extra
        ' top slot are never written.
        Dim xPtVertexCoordinates(nPtVertexCoordinates + 1) As Double
        Dim yPtVertexCoordinates(nPtVertexCoordinates + 1) As Double
        For i = 1 To nPtVertexCoordinates
            xPtVertexCoordinates(i) = _SectionPointsOuterOpen.Item(i - 1).X
            yPtVertexCoordinates(i) = _SectionPointsOuterOpen.Item(i - 1).Y
        Next

        Dim dTolRel As Double = 0.0001
        ' The absolute tolerance passed on is dTolRel × dTolAbs, where dTolAbs scales 0.0001 by
        ' the millimetre-to-database length factor.
        Dim dTolAbs As Double = dTolRel * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.mm)

        ' With bOkOnSide False, a point on the outer boundary counts as outside.
        If PointInPoly(ptX, ptY, nPtVertexCoordinates, xPtVertexCoordinates, yPtVertexCoordinates, dTolRel, dTolRel * dTolAbs, cover, False) = False Then Return False

        'If cross section has inner portion, check against them:
        If _SectionPointsInner.Any Then

            ' The inner polygon is tested with zero cover and bOkOnSide True, so its edges count
            ' as inside and points on them are rejected too.
            Dim nPtVertexCoordinates1 As Integer = _SectionPointsInner.Count

            Dim xPtVertexCoordinates1(nPtVertexCoordinates1 + 1) As Double
            Dim yPtVertexCoordinates1(nPtVertexCoordinates1 + 1) As Double
            For j = 1 To nPtVertexCoordinates1
                xPtVertexCoordinates1(j) = _SectionPointsInner.Item(j - 1).X
                yPtVertexCoordinates1(j) = _SectionPointsInner.Item(j - 1).Y
            Next
            If PointInPoly(ptX, ptY, nPtVertexCoordinates1, xPtVertexCoordinates1, yPtVertexCoordinates1, dTolRel, dTolRel * dTolAbs, 0, True) = True Then Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Runs when any of the seven value objects changes after the first activation. It rebuilds the
    ''' grid from the current values and redraws both canvases.
    ''' </summary>
    Private Sub RefreshTendonLayout(ByVal sender As Object, ByVal e As EventArgs)
        'Refresh the definitions and reset the values
        Dim tendonPickData As New S_TendonPickData
        ' Debond entries are captured from the old grid before ComputeTendonGrid clears it. They
        ' carry over by row and column number, so a debonded position keeps its numbered slot if
        ' that slot still exists.
        Dim tendonLayoutData As New S_TendonLayoutData
        'Save tendon pick data
        SaveTendonPickData(tendonPickData)
        'Reset the value
        tendonLayoutData.TopCoverThickness = TopVerticalCover.Value
        tendonLayoutData.TopHorizFromCenter = TopHorizontalLocationFromCenter.Value
        tendonLayoutData.TopHorizSpacing = TopHorizontalSpacing.Value
        tendonLayoutData.BotHorizFromCenter = BottomHorizontalLocationFromCenter.Value
        tendonLayoutData.BottomCoverThickness = BottomVerticalCover.Value
        tendonLayoutData.BotVertSpacing = BottomVerticalSpacing.Value
        tendonLayoutData.TendonSpacing = BottomHorizontalSpacing.Value

        ' These pick arrays come from SaveTendonPickData with matching lengths, so
        ' ComputeTendonGrid skips its coordinate-matching branch here.
        ComputeTendonGrid(tendonPickData, tendonLayoutData)
        RefreshImages(Nothing)
    End Sub


    ''' <summary>
    ''' Builds a grid column bound to one point of each TendonRow. A TextBlock shows the debond
    ''' value with the point's background brush, and a TextBox edits it.
    ''' </summary>
    Private Function GetColumn(header As String, bindProperty As String) As DataGridTemplateColumn
        Dim newColumn As New DataGridTemplateColumn With {.Header = header}

        ' The binding path is e.g. "Points[3].DebondLength", so each column reads its own point
        ' from every row.
        Dim bindCell = bindProperty & ".DebondLength"
        Dim bindBrush = bindProperty & ".BackgroundBrush"
        Dim visualizeBinding = New Binding(bindCell) With {.Mode = BindingMode.TwoWay}
        Dim backgroundBinding = New Binding(bindBrush) With {.Mode = BindingMode.TwoWay}
        Dim textBoxBinding = New Binding(bindCell) With {.Mode = BindingMode.TwoWay}
        ' Null debond values show as an empty cell instead of a placeholder.
        textBoxBinding.TargetNullValue = String.Empty
        ' Edits reach the point only when the TextBox loses focus, not on each keystroke.
        textBoxBinding.UpdateSourceTrigger = UpdateSourceTrigger.LostFocus

        Dim textBlockFactory As New FrameworkElementFactory(GetType(TextBlock))
        textBlockFactory.SetBinding(TextBlock.TextProperty, visualizeBinding)
        textBlockFactory.SetBinding(TextBlock.BackgroundProperty, backgroundBinding)
        Dim cellTemplate As New DataTemplate With {.VisualTree = textBlockFactory}

        Dim textBoxFactory As New FrameworkElementFactory(GetType(TextBox))
        textBoxFactory.SetBinding(TextBox.TextProperty, textBoxBinding)
        Dim cellEditingTemplate As New DataTemplate With {.VisualTree = textBoxFactory}

        newColumn.CellTemplate = cellTemplate
        newColumn.CellEditingTemplate = cellEditingTemplate

        Return newColumn
    End Function

    ''' <summary>
    ''' Decides whether a point lies in a polygon given by 1-based vertex arrays, using crossing
    ''' counts. It also checks minimum clearance from vertices and sides, and bOkOnSide chooses the
    ''' result for points on a side or closer to a side than cover.
    ''' </summary>
    Private Function PointInPoly(ByVal xPoint As Double,
                         ByVal yPoint As Double,
                         ByVal nVertex As Integer,
                         ByVal xVertex() As Double,
                         ByVal yVertex() As Double,
                         ByVal dTolRel As Double,
                         ByVal dTolAbs As Double,
                         ByVal cover As Double,
                         ByVal bOkOnSide As Boolean) As Boolean

        ' ok on side : returns true even if test point is on side of poly
        ' [dTolAbs] : absolute tolerance
        ' [dTolRel] : relative tolerance (coefficient)

        Dim i, iNext As Integer
        Dim dx1, dy1, dx2, dy2, dx3, dy3, dx4, dy4 As Double
        Dim d1, d2, d3, D4, d5 As Double
        Dim xMin, xMax, yMin, yMax As Double
        Dim tolMin As Double
        Dim t As Double

        Dim insidePoint As Boolean = False

        ' Fewer than three vertices skip every test and return False.
        If nVertex > 2 Then ' a triangle or a more complex polygon

            ' find polygon size:
            xMin = xVertex(1) : xMax = xMin
            yMin = yVertex(1) : yMax = yMin
            ' Bounding box of the vertices. After a new minimum the GoTo skips the maximum test,
            ' which cannot succeed for the same value.
            For i = 2 To nVertex
                t = xVertex(i)
                If t < xMin Then xMin = t : GoTo Lab2
                If t > xMax Then xMax = t : GoTo Lab2
Lab2:
                t = yVertex(i)
                If t < yMin Then yMin = t : GoTo Lab3
                If t > yMax Then yMax = t : GoTo Lab3
Lab3:
            Next i
            ' A polygon thinner than the absolute tolerance in either direction contains nothing.
            If xMax - xMin <= dTolAbs OrElse yMax - yMin <= dTolAbs Then
                Return False
            End If

            ' calculate relative tolerance with bounds:
            tolMin = dTolRel * Math.Sqrt((xMax - xMin) ^ 2 + (yMax - yMin) ^ 2)
            ' The working tolerance is dTolRel times the box diagonal, but never below dTolAbs. A
            ' 2000 × 1500 box with dTolRel 0.0001 gives 0.25.
            If tolMin < dTolAbs Then tolMin = dTolAbs

            ' d3 collects the smallest side distance found. It starts huge so the first real
            ' distance replaces it.
            d3 = 1E+30

            ' check vertex by vertex
            ' find the polygon side where point belongs and distance to it

            For i = 1 To nVertex ' index of the start of polygon side

                ' index of the end of polygon side:
                If i < nVertex Then iNext = i + 1 Else iNext = 1

                ' along this side:
                dx1 = xVertex(iNext) - xVertex(i)
                dy1 = yVertex(iNext) - yVertex(i)

                ' from start of this side to point:
                dx2 = xPoint - xVertex(i)
                dy2 = yPoint - yVertex(i)

                ' distance from start of this side to point:
                d1 = Math.Sqrt(dx2 ^ 2 + dy2 ^ 2)

                ' along this side, reversed:
                dx3 = xVertex(i) - xVertex(iNext)
                dy3 = yVertex(i) - yVertex(iNext)

                ' from end of this side to point:
                dx4 = xPoint - xVertex(iNext)
                dy4 = yPoint - yVertex(iNext)

                ' distance from end of this side to point:
                d2 = Math.Sqrt(dx4 ^ 2 + dy4 ^ 2)

                ' whether the point is within specified cover close to vertex:
                If d1 < cover - tolMin OrElse d2 < cover - tolMin Then
                    ' Any vertex closer than cover minus tolerance rejects at once. With zero
                    ' cover no distance is that small, so the test never fires.
                    insidePoint = False
                    Return False
                End If


                'check if the point is on the side being tested:
                d2 = Math.Sqrt(dx1 ^ 2 + dy1 ^ 2)
                ' A side shorter than the tolerance is treated as a point, and the test point
                ' counts as on it only if it sits on that side's start vertex.
                If (d2 <= tolMin) Then
                    d2 = Math.Sqrt(dx2 ^ 2 + dy2 ^ 2)
                    If (d2 <= tolMin) Then
                        If bOkOnSide = True Then
                            Return True
                        Else
                            Return False
                        End If
                    End If
                ElseIf Math.Abs(dy1) <= tolMin Then ' strictly horizontal case:
                    ' For a horizontal side the point is on it when its x lies between the ends
                    ' and its y is within tolerance. Horizontal sides never flip the crossing
                    ' count.
                    If dx1 > 0 Then
                        If (dx2 >= 0 And dx2 <= dx1) AndAlso Math.Abs(dy2) <= tolMin Then
                            If bOkOnSide = True Then
                                Return True
                            Else
                                Return False
                            End If
                        End If
                    Else
                        If (dx2 <= 0 And dx2 >= dx1) AndAlso Math.Abs(dy2) <= tolMin Then
                            If bOkOnSide = True Then
                                Return True
                            Else
                                Return False
                            End If
                        End If
                    End If
                    ' Distance to the line through a horizontal side is counted even when the
                    ' point lies beyond the side's ends.
                    D4 = Math.Abs(dy2)
                    d3 = Math.Min(d3, D4)
                Else
                    'cross count from the "Graphics Gems" article:
                    'In addition to orthogonal logic, "point is on side of polygon" check is added here
                    If (yVertex(i) > yPoint) <> (yVertex(iNext) > yPoint) Then
                        ' For a side crossing the point's horizontal line, the crossing x is
                        ' xVertex(i) + dy2·dx1/dy1. A point within tolerance of it lies on the
                        ' side.
                        If Math.Abs(xPoint - xVertex(i) - dy2 * dx1 / dy1) <= tolMin Then
                            'point is on the side
                            If bOkOnSide = True Then
                                Return True
                            Else
                                Return False
                            End If
                        End If
                        ' Each side crossed to the right of the point flips the result, so an odd
                        ' count means inside. The strict > comparisons count a crossing vertex
                        ' once.
                        If xPoint < xVertex(i) + dy2 * dx1 / dy1 Then
                            insidePoint = Not insidePoint
                        End If
                    End If
                End If

                ' check whether the projection of the point is on this side:
                If dx1 * dx2 + dy1 * dy2 > 0 AndAlso dx3 * dx4 + dy3 * dy4 > 0 Then ' yes
                    ' D4 is the cross product from the side's start. Dividing its magnitude by the
                    ' side length gives the perpendicular distance.
                    D4 = dx1 * dy2 - dy1 * dx2
                    d5 = dx3 * dy4 - dy3 * dx4
                    ' d5 equals -D4, so this condition holds for every point that projects inside
                    ' the side. d3 then takes the perpendicular distance to that side.
                    If (D4 >= 0) <> (d5 >= 0) OrElse Math.Abs(D4) <= tolMin OrElse Math.Abs(d5) <= tolMin Then
                        d3 = Math.Min(d3, Math.Abs(D4) / Math.Sqrt(dx1 ^ 2 + dy1 ^ 2))
                    End If
                End If

            Next i

            ' An inside point nearer any side than cover minus tolerance gets the bOkOnSide
            ' result. For the outer outline that is False, which enforces the clearance.
            If insidePoint AndAlso d3 < cover - tolMin Then
                If bOkOnSide = True Then
                    Return True
                Else : Return False
                End If
            End If
        End If

        ' Parity of the crossing count, unless an earlier test returned.
        Return insidePoint

    End Function

    ''' <summary>
    ''' Saves only when the grid's debond data and the view both validate. On failure nothing is
    ''' written and the view stays open.
    ''' </summary>
    Protected Overrides Sub OK()
        If ValidateDataGridData(False) AndAlso (_View Is Nothing OrElse ValidateView(_View)) Then
            SaveSharedData()
            ' The section is marked alive and ViewCancelled cleared only on this success path.
            _OneFrameSection.alive = True
            ViewCancelled = False

            If _View IsNot Nothing Then _View.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the tendon property definitions. This call does not update the name list; that happens
    ''' only in TendonPropertiesChanged.
    ''' </summary>
    Private Sub DefineTendonSection()
        CallBackDefinitions.ShowDefineTendonPropsForm.Invoke()
    End Sub

    Private Sub ModifyShowTendonLoads()
        ' The loads dialog works on a clone. _TendonLoad is replaced only when the loads dialog's
        ' ViewCancelled is False afterwards.
        Dim tendonLoadCopy As New S_TendonLoad
        tendonLoadCopy = _TendonLoad.Clone

        ' The clone is marked alive before the loads view model gets it.
        tendonLoadCopy.Alive = True
        Dim vm As FrameSectionTendonLoadsViewModel = Nothing
        ' No parent loads view model is passed. ViewCancelled is read right after construction.
        Dim tendonLoadViewModel As New FrameSectionTendonLoadViewModel(vm, tendonLoadCopy, ZENLELIX.Core.UI.eViewAction.UnDefined)
        If Not tendonLoadViewModel.ViewCancelled Then
            _TendonLoad = tendonLoadCopy.Clone
        End If

    End Sub

    ''' <summary>
    ''' Walks every Available grid point, bottom row first. In refresh mode it only re-pushes each
    ''' debond value. Otherwise it stops at the first point whose IsDebondDataValid is False, shows
    ''' a message matching the distance type, and returns False.
    ''' </summary>
    Private Function ValidateDataGridData(ByVal refresh As Boolean) As Boolean

        If TendonRows Is Nothing Then

        Else

            ' With no grid yet there is nothing to check and the result is True.
            For row As Integer = TendonRows.Count - 1 To 0 Step -1

                For col As Integer = 0 To TendonRows(row).Points.Count - 1

                    If TendonRows(row).Points(col).Available Then
                        If refresh Then
                            ' Assigning DebondLength to itself runs its setter again, so each cell
                            ' passes through it under the newly chosen distance type.
                            TendonRows(row).Points(col).DebondLength = TendonRows(row).Points(col).DebondLength
                        Else

                            If Not TendonRows(row).Points(col).IsDebondDataValid Then

                                If DebondingDistanceType = eDistanceType.Absolute Then
                                    MessageBox.Show(cI18N.GT("Please review the debonding length data and ensure all red cells have absolute lengths greater than or equal to zero.", "TendonLayoutDataSuperT"), cI18N.GT("Invalid Debonding Lengths", "TendonLayoutDataSuperT"), MessageBoxButton.OK, MessageBoxImage.Error)
                                    Return False
                                Else
                                    MessageBox.Show(cI18N.GT("Please review the debonding length data and ensure all red cells have relative lengths between 0 and 0.5.", "TendonLayoutDataSuperT"), cI18N.GT("Invalid Debonding Lengths", "TendonLayoutDataSuperT"), MessageBoxButton.OK, MessageBoxImage.Error)
                                    Return False
                                End If
                            End If
                        End If
                    End If

                Next col

            Next row

        End If


        Return True

    End Function

    ''' <summary>
    ''' Draws the start view on BackgroundCanvas1 and the end view on BackgroundCanvas2, looking
    ''' each canvas up in the view the first time.
    ''' </summary>
    Private Sub RefreshImages(parameter As Object)
        If _BackgroundCanvas1 Is Nothing Then EnumVisualForCanvas(_View, "BackgroundCanvas1", _BackgroundCanvas1)
        DrawImage(_BackgroundCanvas1, True)

        If _BackgroundCanvas2 Is Nothing Then EnumVisualForCanvas(_View, "BackgroundCanvas2", _BackgroundCanvas2)
        DrawImage(_BackgroundCanvas2, False)

    End Sub


    ''' <summary>
    ''' Clears the canvas and draws the outline scaled to fit, the inner polygon for a closed
    ''' flange, and one marker per Available grid point. The marker depends on the start or end
    ''' debond length of that point.
    ''' </summary>
    Private Sub DrawImage(ByRef backgroundCanvas As Canvas, ByVal start As Boolean)

        Dim minX, maxX As Double
        Dim minY As Double
        Dim maxY As Double
        Dim margin As Integer = 10

        Dim deltaX, scaleBaseX As Double

        Dim scaleFactor As Double
        Dim newX, newY As Double
        Dim dotMargin As Integer = 3
        Dim sectionStartX, sectionStartY, sectionWidthX, sectionWidthY As Double
        Dim imageStartX, imageEndX As Double


        Dim ellipseDot As Ellipse

        Dim br1 As Brush = Brushes.Black
        Dim br2 As Brush = Brushes.Green

        ' A missing canvas is replaced by a new, unattached Canvas, so drawing still runs.
        If backgroundCanvas Is Nothing Then
            backgroundCanvas = New Canvas
        End If

        If _SectionPointsOuter IsNot Nothing Then
            backgroundCanvas.Children.Clear()
            backgroundCanvas.Background = Brushes.White

            ' Scaling uses the bounds of the drawn outline only; tendon points are placed with the
            ' same mapping.
            maxX = _SectionPointsOuter.Max(Function(p) p.X)
            minX = _SectionPointsOuter.Min(Function(p) p.X)
            maxY = _SectionPointsOuter.Max(Function(p) p.Y)
            minY = _SectionPointsOuter.Min(Function(p) p.Y)

            ' Model units per pixel in each direction, leaving a 10-pixel margin. Example: outline
            ' x -1000..1000 and y 0..1500 on a 220 × 170 canvas gives 2000/200 = 10 and 1500/150 =
            ' 10, so the scale is 10.
            deltaX = (maxX - minX) / (backgroundCanvas.ActualWidth - 2 * margin)
            scaleBaseX = (maxY - minY) / (backgroundCanvas.ActualHeight - 2 * margin)

            scaleFactor = Math.Max(deltaX, scaleBaseX)

            ' A zero scale, from a zero-size outline, falls back to 1 so later divisions stay
            ' finite.
            If scaleFactor = 0 Then
                scaleFactor = 1
            End If

            ' Model coordinates of the canvas's top-left corner, with the outline centred. Y uses
            ' + because model y grows upward while canvas y grows downward. In the example, startX
            ' = 0 - 110 × 10 = -1100 and startY = 750 + 85 × 10 = 1600.
            sectionStartX = 0.5 * (maxX + minX) - (0.5 * backgroundCanvas.ActualWidth) * scaleFactor
            sectionStartY = 0.5 * (maxY + minY) + (0.5 * backgroundCanvas.ActualHeight) * scaleFactor


            sectionWidthX = (backgroundCanvas.ActualWidth * scaleFactor)
            sectionWidthY = (backgroundCanvas.ActualHeight * scaleFactor)

            ' Draw the outer outline of the post-tensioned beam
            Dim shape As New Polygon
            shape.Stroke = Brushes.Black
            shape.StrokeThickness = 1
            For i As Integer = 0 To _SectionPointsOuter.Count - 1
                ' The pixel position reduces to (X - startX)/scale and (startY - Y)/scale. In the
                ' example (-1000, 1500) maps to (10, 10), the margin corner. imageEndX holds the
                ' vertical pixel coordinate.
                newX = (_SectionPointsOuter(i).X - sectionStartX) / sectionWidthX
                newY = (sectionStartY - _SectionPointsOuter(i).Y) / sectionWidthY
                imageStartX = newX * backgroundCanvas.ActualWidth
                imageEndX = newY * backgroundCanvas.ActualHeight
                shape.Points.Add(New Point(imageStartX, imageEndX))
            Next
            backgroundCanvas.Children.Add(shape)

            ' The inner polygon is drawn only when the section's sh value is 33 and the flange is
            ' closed.
            If OneFrameSection.sh = 33 Then
                If ClosedFlange Then
                    Dim shape1 As New Polygon
                    shape1.Stroke = Brushes.Black
                    shape1.StrokeThickness = 1
                    For i As Integer = 0 To _SectionPointsInner.Count - 1
                        newX = (_SectionPointsInner(i).X - sectionStartX) / sectionWidthX
                        newY = (sectionStartY - _SectionPointsInner(i).Y) / sectionWidthY
                        imageStartX = newX * backgroundCanvas.ActualWidth
                        imageEndX = newY * backgroundCanvas.ActualHeight
                        shape1.Points.Add(New Point(imageStartX, imageEndX))
                    Next
                    backgroundCanvas.Children.Add(shape1)
                End If

            End If

            'draw the tendons
            For RowIndex As Integer = 0 To TendonRows.Count - 1
                ' Points outside the section are not drawn.
                For ColumnIndex As Integer = 0 To TendonRows(RowIndex).Points.Count - 1
                    If TendonRows(RowIndex).Points(ColumnIndex).Available Then


                        ' draw symbol at start or end of tendon based on debond lengths
                        newX = (TendonRows(RowIndex).Points(ColumnIndex).X - sectionStartX) / sectionWidthX
                        newY = (sectionStartY - TendonRows(RowIndex).Points(ColumnIndex).Y) / sectionWidthY

                        imageStartX = newX * backgroundCanvas.ActualWidth
                        imageEndX = newY * backgroundCanvas.ActualHeight

                        ' The start canvas reads DebondLengthStart and the end canvas reads
                        ' DebondLengthEnd. Both use the same three marker kinds.
                        If start Then
                            If TendonRows(RowIndex).Points(ColumnIndex).DebondLengthStart IsNot Nothing Then
                                ' A zero debond length draws a filled black dot of 2 × dotMargin
                                ' pixels, shifted by dotMargin so it is centred on the point.
                                If TendonRows(RowIndex).Points(ColumnIndex).DebondLengthStart = 0 Then
                                    ellipseDot = New Ellipse
                                    ellipseDot.Stroke = br1
                                    ellipseDot.Width = 2 * dotMargin
                                    ellipseDot.Height = 2 * dotMargin
                                    ellipseDot.Fill = br1
                                    Canvas.SetLeft(ellipseDot, imageStartX - dotMargin)     'adjust center
                                    Canvas.SetTop(ellipseDot, imageEndX - dotMargin)      'adjust center
                                    backgroundCanvas.Children.Add(ellipseDot)
                                Else

                                    ' A nonzero debond length draws a filled green diamond with
                                    ' vertices (6,3), (3,0), (0,3), (3,6). Offsetting by dotMargin
                                    ' centres it on the point.
                                    Dim shape2 As New Polygon
                                    shape2.Stroke = br2
                                    shape2.Points.Add(New Point(2 * dotMargin, dotMargin))
                                    shape2.Points.Add(New Point(dotMargin, 0))
                                    shape2.Points.Add(New Point(0, dotMargin))
                                    shape2.Points.Add(New Point(dotMargin, 2 * dotMargin))
                                    shape2.Fill = br2
                                    Canvas.SetLeft(shape2, imageStartX - dotMargin)     'adjust center
                                    Canvas.SetTop(shape2, imageEndX - dotMargin)      'adjust center
                                    backgroundCanvas.Children.Add(shape2)

                                End If
                            Else
                                ' With no debond length the marker is an unfilled black circle.
                                ellipseDot = New Ellipse
                                ellipseDot.Stroke = br1
                                ellipseDot.Width = 2 * dotMargin
                                ellipseDot.Height = 2 * dotMargin
                                Canvas.SetLeft(ellipseDot, imageStartX - dotMargin)     'adjust center
                                Canvas.SetTop(ellipseDot, imageEndX - dotMargin)      'adjust center
                                backgroundCanvas.Children.Add(ellipseDot)
                            End If
                        Else
                            If TendonRows(RowIndex).Points(ColumnIndex).DebondLengthEnd IsNot Nothing Then
                                If TendonRows(RowIndex).Points(ColumnIndex).DebondLengthEnd = 0 Then
                                    ellipseDot = New Ellipse
                                    ellipseDot.Stroke = br1
                                    ellipseDot.Width = 2 * dotMargin
                                    ellipseDot.Height = 2 * dotMargin
                                    ellipseDot.Fill = br1
                                    Canvas.SetLeft(ellipseDot, imageStartX - dotMargin)     'adjust center
                                    Canvas.SetTop(ellipseDot, imageEndX - dotMargin)      'adjust center
                                    backgroundCanvas.Children.Add(ellipseDot)
                                Else
                                    Dim shape2 As New Polygon
                                    shape2.Stroke = br2
                                    shape2.Points.Add(New Point(2 * dotMargin, dotMargin))
                                    shape2.Points.Add(New Point(dotMargin, 0))
                                    shape2.Points.Add(New Point(0, dotMargin))
                                    shape2.Points.Add(New Point(dotMargin, 2 * dotMargin))
                                    shape2.Fill = br2
                                    Canvas.SetLeft(shape2, imageStartX - dotMargin)     'adjust center
                                    Canvas.SetTop(shape2, imageEndX - dotMargin)      'adjust center
                                    backgroundCanvas.Children.Add(shape2)
                                End If


                            Else
                                ellipseDot = New Ellipse
                                ellipseDot.Stroke = br1
                                ellipseDot.Width = 2 * dotMargin
                                ellipseDot.Height = 2 * dotMargin

                                Canvas.SetLeft(ellipseDot, imageStartX - dotMargin)     'adjust center
                                Canvas.SetTop(ellipseDot, imageEndX - dotMargin)      'adjust center
                                backgroundCanvas.Children.Add(ellipseDot)
                            End If
                        End If

                    End If

                Next

            Next

        End If

    End Sub

    ''' <summary>
    ''' Depth-first search of the visual tree for a Canvas whose name matches by StrCompX. It
    ''' returns True on the first match, with myCanvas set to it.
    ''' </summary>
    Public Function EnumVisualForCanvas(myVisual As Visual, canvasName As String, ByRef myCanvas As Canvas) As Boolean
        For i = 0 To VisualTreeHelper.GetChildrenCount(myVisual) - 1
            Dim childVisual As Visual = VisualTreeHelper.GetChild(myVisual, i)
            If TypeOf childVisual Is Canvas Then
                myCanvas = childVisual
                If modGlobal.StrCompX(myCanvas.Name, canvasName) = True Then
                    Return True
                End If
            End If
            If EnumVisualForCanvas(childVisual, canvasName, myCanvas) Then
                Return True
            End If
        Next
        Return False
    End Function


    ''' <summary>
    ''' Attaches one of the seven length inputs to a TextBox by property name. Each case passes the
    ''' stored value from the section's first layout record and the matching backing field. A null
    ''' box or an unknown name returns False.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, ByVal propertyName As String) As Boolean
        If oneTextBox Is Nothing Then Return False

        Dim thisType As Type = GetType(TendonLayoutDataSuperTViewModel)

        Select Case propertyName
            Case "TopVerticalCover"
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Of TendonLayoutDataSuperTViewModel, cValueDouble)(Function(obj) obj.TopVerticalCover), OneFrameSection.TendonLayoutData(1).TopCoverThickness, _TopVerticalCover)
                Return True
            Case "TopHorizontalLocationFromCenter"
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Of TendonLayoutDataSuperTViewModel, cValueDouble)(Function(obj) obj.TopHorizontalLocationFromCenter), OneFrameSection.TendonLayoutData(1).TopHorizFromCenter, _TopHorizontalLocationFromCenter)
                Return True
            Case "TopHorizontalSpacing"
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Of TendonLayoutDataSuperTViewModel, cValueDouble)(Function(obj) obj.TopHorizontalSpacing), OneFrameSection.TendonLayoutData(1).TopHorizSpacing, _TopHorizontalSpacing)
                Return True
            Case "BottomVerticalCover"
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Of TendonLayoutDataSuperTViewModel, cValueDouble)(Function(obj) obj.BottomVerticalCover), OneFrameSection.TendonLayoutData(1).BottomCoverThickness, _BottomVerticalCover)
                Return True
            Case "BottomVerticalSpacing"
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Of TendonLayoutDataSuperTViewModel, cValueDouble)(Function(obj) obj.BottomVerticalSpacing), OneFrameSection.TendonLayoutData(1).BotVertSpacing, _BottomVerticalSpacing)
                Return True
            Case "BottomHorizontalLocationFromCenter"
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Of TendonLayoutDataSuperTViewModel, cValueDouble)(Function(obj) obj.BottomHorizontalLocationFromCenter), OneFrameSection.TendonLayoutData(1).BotHorizFromCenter, _BottomHorizontalLocationFromCenter)
                Return True
            Case "BottomHorizontalSpacing"
                SetTextBoxDouble(oneTextBox, propertyName, thisType, cReflectionHelper.GetPropertyName(Of TendonLayoutDataSuperTViewModel, cValueDouble)(Function(obj) obj.BottomHorizontalSpacing), OneFrameSection.TendonLayoutData(1).TendonSpacing, _BottomHorizontalSpacing)
                Return True
        End Select

        Return False

    End Function

    ''' <summary>
    ''' A new command delegate is returned on every read, wrapping WindowActivated.
    ''' </summary>
    Public ReadOnly Property WindowActivatedCommand As WindowActivatedCommandDelegate
        Get
            Return New WindowActivatedCommandDelegate(AddressOf WindowActivated)
        End Get
    End Property

    ''' <summary>
    ''' Command wrapper whose CanExecute is always True, so the activation action is never blocked.
    ''' </summary>
    Public Class WindowActivatedCommandDelegate
        Inherits DelegateCommand
        Public Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub
        Public Overloads Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return True
        End Function
    End Class

    ''' <summary>
    ''' On first activation only, draws both canvases and subscribes RefreshTendonLayout to each
    ''' existing value object's PropertyChanged.
    ''' </summary>
    Private Sub WindowActivated()

        If Not windowInitialized Then
            ' Drawing happens here, not in the constructor, because the named canvases are found
            ' in the view's visual tree and sized from their actual width and height.
            RefreshImages(Nothing)

            ' Only value objects already present are subscribed. One created later gets no
            ' handler, since this block does not run again.
            If TopVerticalCover IsNot Nothing Then AddHandler CType(TopVerticalCover, cValueBase).PropertyChanged, New PropertyChangedEventHandler(AddressOf RefreshTendonLayout)
            If TopHorizontalLocationFromCenter IsNot Nothing Then AddHandler CType(TopHorizontalLocationFromCenter, cValueBase).PropertyChanged, New PropertyChangedEventHandler(AddressOf RefreshTendonLayout)
            If TopHorizontalSpacing IsNot Nothing Then AddHandler CType(TopHorizontalSpacing, cValueBase).PropertyChanged, New PropertyChangedEventHandler(AddressOf RefreshTendonLayout)
            If BottomHorizontalLocationFromCenter IsNot Nothing Then AddHandler CType(BottomHorizontalLocationFromCenter, cValueBase).PropertyChanged, New PropertyChangedEventHandler(AddressOf RefreshTendonLayout)
            If BottomHorizontalSpacing IsNot Nothing Then AddHandler CType(BottomHorizontalSpacing, cValueBase).PropertyChanged, New PropertyChangedEventHandler(AddressOf RefreshTendonLayout)
            If BottomVerticalCover IsNot Nothing Then AddHandler CType(BottomVerticalCover, cValueBase).PropertyChanged, New PropertyChangedEventHandler(AddressOf RefreshTendonLayout)
            If BottomVerticalSpacing IsNot Nothing Then AddHandler CType(BottomVerticalSpacing, cValueBase).PropertyChanged, New PropertyChangedEventHandler(AddressOf RefreshTendonLayout)

            ' The flag prevents repeated activations from adding duplicate handlers, which would
            ' rebuild the grid several times per edit.
            windowInitialized = True
        End If

    End Sub

#End Region


End Class

End Namespace
