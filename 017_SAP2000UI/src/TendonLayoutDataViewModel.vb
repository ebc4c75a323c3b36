' Backs the tendon layout dialog for one frame section. It copies the section's first tendon
' layout record into editable fields, draws the section outline and a grid of candidate tendon
' positions on WPF canvases, and writes everything back to the section when OK is accepted. The
' constructor loads or defaults the layout, builds an 18-vertex outline from the section
' parameters and remembers the current cover and spacing. WindowActivated then finds the named
' canvases in the view, draws them and hooks change handlers onto the distance, cover and spacing
' values. Changing cover or spacing rebuilds the grid through GetTendonGridPoints,
' GenerateTendonGridPoint and PointInPoly, and asks before it discards placed tendons. Shared
' fields keep the last saved distances, cover and spacing across instances and serve as the saved
' values handed to SetTextBox.
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia
Imports CSIMDIForm
Imports System.Windows.Controls
Imports System.ComponentModel
Imports System.Windows.Media
Imports System.Windows
Imports System.Windows.Shapes

Namespace SAP2000UI
Public Class TendonLayoutDataViewModel
    Inherits TendonViewModelBase

#Region " Imports and Dims"
    ''' <summary>
    ''' The section record under edit. Its tendon layout lives at index 1 of TendonLayoutData. The
    ''' constructor makes sure that slot exists, and OK writes the edited copy back into it; the
    ''' code reads and writes only that index.
    ''' </summary>
    Private _OneFrameSection As SAP2000Form.SECTIONARRAY
    ''' <summary>
    ''' Tendon positions placed in the picking dialog, kept as parallel X and Y lists per region and
    ''' tendon kind. GetSavedTendonLayout turns them into the point lists drawn here, and
    ''' SaveSharedData stores a clone back into the layout record.
    ''' </summary>
    Private _TendonPickData As SAP2000Form.S_TendonPickData
    ''' <summary>
    ''' Working clone of the section's layout record. Edits go here and reach _OneFrameSection only
    ''' when SaveSharedData clones it back, so closing without OK leaves the section as it was.
    ''' </summary>
    Private _TendonLayoutData As SAP2000Form.S_TendonLayoutData
    ''' <summary>
    ''' Working copy of the first tendon load. ModifyShowTendonLoads replaces it only when its
    ''' editor was not cancelled, and SaveSharedData clones it into the record.
    ''' </summary>
    Private _TendonLoad As SAP2000Form.S_TendonLoad
    ''' <summary>
    ''' Current tendon kind. The four ...Selected flags compare against it, and SaveSharedData
    ''' stores it in the record's m_TendonType.
    ''' </summary>
    Private _TendonType As eTendonType
    ''' <summary>
    ''' Descriptions of the four tendon kinds in enum order, filled by DoNewActions.
    ''' SelectedTendonTypeName maps a chosen description back to _TendonType.
    ''' </summary>
    Private _TendonTypeNameList As New List(Of String)
    Private _TendonSectionNameList As New List(Of String)
    Private _TendonLoadsNameList As New List(Of String)
    Protected _NameList As New List(Of String)
    ''' <summary>
    ''' For each entry of the matching sorted name list, this holds the 1-based position of that
    ''' name in the unsorted list of all properties, dead ones included. After a refresh with no
    ''' names it is a one-element array rather than Nothing.
    ''' </summary>
    Dim _TendonTypeIndexList As Integer()
    Dim _TendonSectionIndexList As Integer()
    Dim _TendonLoadsIndexList As Integer()
    ''' <summary>
    ''' Selected names. The section and loads selections are kept valid by the Update...NameList
    ''' methods, which fall back to the first entry when the old name is gone.
    ''' </summary>
    Private _SelectedTendonTypeName As String
    Private _SelectedTendonSectionName As String
    Private _SelectedTendonLoadsName As String
    Protected _SelectedName As String
    ''' <summary>
    ''' Distance kinds for harping and debonding. Each decides which pair of distance values
    ''' SaveSharedData stores and which pair GetSavedData fills from the record.
    ''' </summary>
    Protected _DistanceType As eDistanceType
    Protected _HarpingDistanceType As eDistanceType
    Protected _DebondingDistanceType As eDistanceType
    ''' <summary>
    ''' Relative distances are fractions validated to 0..1 and shown with an "L" suffix. The
    ''' absolute ones are lengths validated to be at least zero. Both pairs exist side by side, but
    ''' only the pair matching the distance kind is saved.
    ''' </summary>
    Protected _HarpedDistanceRelativeLeft As cValueDouble
    Protected _HarpedDistanceRelativeRight As cValueDouble
    Protected _DebondedDistanceRelativeLeft As cValueDouble
    Protected _DebondedDistanceRelativeRight As cValueDouble

    Protected _HarpedDistanceAbsoluteLeft As cValueDouble
    Protected _HarpedDistanceAbsoluteRight As cValueDouble
    Protected _DebondedDistanceAbsoluteLeft As cValueDouble
    Protected _DebondedDistanceAbsoluteRight As cValueDouble

    ''' <summary>
    ''' Grid settings. Once WindowActivated has hooked them, a change to either one rebuilds the
    ''' candidate grid through SetGridBottomCover or SetGridTendonSpacing.
    ''' </summary>
    Private _BottomCoverThickness As cValueDouble
    Private _TendonSpacing As cValueDouble
    ''' <summary>
    ''' Canvases looked up by name in the view on first activation. While one of them is Nothing,
    ''' every draw method given it exits without drawing. Background canvases hold the outline and
    ''' grid, and foreground canvases hold the placed tendons, one pair each for the middle span and
    ''' both ends.
    ''' </summary>
    Private myBackgroundCanvas As Canvas = Nothing
    Private myBackgroundCanvasLeftEnd As Canvas = Nothing
    Private myBackgroundCanvasRightEnd As Canvas = Nothing
    Private myForegroundCanvas As Canvas = Nothing
    Private myForegroundCanvasLeftEnd As Canvas = Nothing
    Private myForegroundCanvasRightEnd As Canvas = Nothing

    Private skipDrawBackground As Boolean = False
    Protected _AllowNone As Boolean

#Region "Const for Abutment Frame Section"
    ''' <summary>
    ''' Last saved distances, shared by all instances. SetTextBox hands them to the base helper as
    ''' each field's saved value. Both the constructor and SaveSharedData overwrite them, so the
    ''' most recently opened or saved layout decides what every instance sees.
    ''' </summary>
    Private Shared SavedLeftHarpDistanceRelative As Double = 0.0
    Private Shared SavedRightHarpDistanceRelative As Double = 0.0
    Private Shared SavedLeftDebondedDistanceRelative As Double = 0.0
    Private Shared SavedRightDebondedDistanceRelative As Double = 0.0
    Private Shared SavedLeftHarpDistanceAbsolute As Double = 0.0
    Private Shared SavedRightHarpDistanceAbsolute As Double = 0.0
    Private Shared SavedLeftDebondedDistanceAbsolute As Double = 0.0
    Private Shared SavedRightDebondedDistanceAbsolute As Double = 0.0
    ''' <summary>
    ''' Runs once before the first instance is built and seeds the shared cover and spacing: 50 mm
    ''' in metric databases and 2 in otherwise, each multiplied by the factor that converts that
    ''' unit to database length. Every instance constructor then overwrites both from its layout
    ''' record.
    ''' </summary>
    Shared Sub New()
        If ((CType(xApplication.ObjectModel, cModel)).DatabaseUnitsAreMetric) Then
            SavedBottomCoverThickness = 50.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Millimeter)
            SavedTendonSpacing = 50.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Millimeter)
        Else
            SavedBottomCoverThickness = 2.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Inch)
            SavedTendonSpacing = 2.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Inch)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Loads the dialog state from a section, and the order of steps matters. The layout slot must
    ''' exist before it is read, and the load pattern is filled before the load is cloned.
    ''' SectionPoints must be built before any drawing or grid generation, because those read its
    ''' extents.
    ''' </summary>
    Sub New(ByVal frameSection As SAP2000Form.SECTIONARRAY)

        SetViewAction(eViewAction.NotSpecified)

        _OneFrameSection = frameSection
        Dim i As Integer
        ' A section without layout data gets a single freshly initialized record. The array is
        ' dimensioned to 1 so that index 1 is valid.
        If _OneFrameSection.NumberTendonLayoutData < 1 Then
            _OneFrameSection.NumberTendonLayoutData = 1
            ReDim _OneFrameSection.TendonLayoutData(1)
            Call _OneFrameSection.TendonLayoutData(1).Initialize()
        End If
        ' A record that was never saved from this dialog is first initialized from the section
        ' itself.
        If Not _OneFrameSection.TendonLayoutData(1).SavedTendonLayoutExist Then
            _OneFrameSection.TendonLayoutData(1).InitializeForSection(_OneFrameSection)
        End If

        ' With no load pattern chosen yet, the load gets a default: the first alive prestress
        ' pattern if one exists, otherwise the first alive pattern. Example: patterns 1 (not
        ' alive), 2 (alive, not prestress) and 3 (alive, prestress) give 3. Without pattern 3 the
        ' result is 2, and with no alive pattern it stays 0.
        If _OneFrameSection.TendonLayoutData(1).TendonLoads(1).LoadPattern = 0 Then
            Dim LastLivePattern As Integer = 0
            For i = 1 To SAPData.NumberLoadPatterns
                If SAPData.LoadPattern(i).alive Then
                    ' Only the first alive pattern is remembered as the fallback. A later
                    ' prestress pattern overrides it and ends the search.
                    If LastLivePattern = 0 Then LastLivePattern = i
                    If SAPData.LoadPattern(i).type = cEnumerations.eLoadPatternType.Prestress Then
                        LastLivePattern = i
                        Exit For
                    End If
                End If
            Next i
            _OneFrameSection.TendonLayoutData(1).TendonLoads(1).LoadPattern = LastLivePattern
        End If


        ' A saved layout restores its cover, spacing, distances and placed tendons from the record
        ' and its pick data. A new layout keeps the cloned record but replaces cover, side cover
        ' and spacing with the unit defaults, and it starts with empty pick data.
        If _OneFrameSection.m_TendonLayoutData(1).m_SavedTendonLayoutExist Then
            _TendonLayoutData = _OneFrameSection.TendonLayoutData(1).Clone
            _TendonLoad = _TendonLayoutData.TendonLoads(1).Clone
            _TendonPickData = _TendonLayoutData.PickData.Clone
            ' GetSavedData fills the view fields before GetSavedTendonLayout appends the saved
            ' positions. The point lists are still empty at this point, so nothing is duplicated.
            GetSavedData()
            GetSavedTendonLayout()
        Else
            _TendonLayoutData = _OneFrameSection.TendonLayoutData(1).Clone

            ' Same defaults as the shared constructor, written into the working record: 50 mm in
            ' metric databases and 2 in otherwise, converted to database length.
            If (CType(xApplication.ObjectModel, cModel)).DatabaseUnitsAreMetric Then
                _TendonLayoutData.BottomCoverThickness = 50.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Millimeter)
                _TendonLayoutData.SideCover = 50.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Millimeter)
                _TendonLayoutData.TendonSpacing = 50.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Millimeter)
            Else
                _TendonLayoutData.BottomCoverThickness = 2.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Inch)
                _TendonLayoutData.SideCover = 2.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Inch)
                _TendonLayoutData.TendonSpacing = 2.0 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Inch)
            End If
            _TendonLoad = _TendonLayoutData.TendonLoads(1).Clone
            _TendonPickData.Initialize()
            GetSavedData()
        End If

        ' The shared saved values are reset, and then only the pair matching each distance kind is
        ' filled from the record, so the other kind reads as 0. Example: a relative harping layout
        ' with 0.3 and 0.4 fills the relative harping pair and leaves the absolute harping pair at
        ' 0.
        SavedLeftHarpDistanceRelative = 0.0
        SavedRightHarpDistanceRelative = 0.0
        SavedLeftDebondedDistanceRelative = 0.0
        SavedRightDebondedDistanceRelative = 0.0
        SavedLeftHarpDistanceAbsolute = 0.0
        SavedRightHarpDistanceAbsolute = 0.0
        SavedLeftDebondedDistanceAbsolute = 0.0
        SavedRightDebondedDistanceAbsolute = 0.0
        If _TendonLayoutData.IsHarpingDistanceRelative Then
            SavedLeftHarpDistanceRelative = _TendonLayoutData.HarpingDistanceLeftEnd
            SavedRightHarpDistanceRelative = _TendonLayoutData.HarpingDistanceRightEnd
        Else
            SavedLeftHarpDistanceAbsolute = _TendonLayoutData.HarpingDistanceLeftEnd
            SavedRightHarpDistanceAbsolute = _TendonLayoutData.HarpingDistanceRightEnd
        End If
        If _TendonLayoutData.IsDebondingDistanceRelative Then
            SavedLeftDebondedDistanceRelative = _TendonLayoutData.DebondingDistanceLeftEnd
            SavedRightDebondedDistanceRelative = _TendonLayoutData.DebondingDistanceRightEnd
        Else
            SavedLeftDebondedDistanceAbsolute = _TendonLayoutData.DebondingDistanceLeftEnd
            SavedRightDebondedDistanceAbsolute = _TendonLayoutData.DebondingDistanceRightEnd
        End If
        ' The record's cover and spacing replace the shared defaults. From here on, the shared
        ' constructor's defaults matter only through values already written into records.
        SavedBottomCoverThickness = _TendonLayoutData.BottomCoverThickness
        SavedTendonSpacing = _TendonLayoutData.TendonSpacing
        ' GetSectionPoints appends to SectionPoints and is called once per instance; a second call
        ' would double the outline vertices. Its return value is the same list and is not needed
        ' here.
        GetSectionPoints(_OneFrameSection)

        ' These are the last accepted grid settings. GetTendonGridPoints compares against them to
        ' decide whether to warn, and the grid setters restore them when the user refuses.
        previousBottomCover = SavedBottomCoverThickness
        previousTendonSpacing = SavedTendonSpacing
        ' Runs last because it creates the view, which can then bind to the fields prepared above.
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Builds the dialog without a section. Only the view action, the name lists and the view are
    ''' prepared, so section-dependent members such as SectionPoints stay empty.
    ''' </summary>
    Sub New(ByVal viewAction As eViewAction)

        SetViewAction(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' NotSpecified becomes the default action, and ReadOnly is raised to Modify, so this dialog
    ''' never opens read-only.
    ''' </summary>
    Private Sub SetViewAction(ByVal viewAction As eViewAction)
        If viewAction = eViewAction.NotSpecified Then viewAction = DefaultViewAction()
        If viewAction = eViewAction.ReadOnly Then viewAction = eViewAction.Modify
        _ActualViewAction = viewAction
    End Sub

    ''' <summary>
    ''' Fills the tendon kind list, refreshes the tendon properties from the model and subscribes to
    ''' property changes, all before the view is created, so the lists are ready when the view
    ''' binds. It appends to _TendonTypeNameList and adds a handler, so it must run only once per
    ''' instance.
    ''' </summary>
    Private Sub DoNewActions()

        _TendonTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eTendonType.Straight, False))
        _TendonTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eTendonType.Harped, False))
        _TendonTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eTendonType.Debonded, False))
        _TendonTypeNameList.Add(cEnumTypeConverter.GetEnumDescription(eTendonType.HarpedAndDebonded, False))
        ' Refreshes the model's tendon property count and array before the section list is built
        ' from them.
        Call CallBackDefinitions.GetTendonProps(SAPData.NumberTendonProps, SAPData.TendonProp)
        ' An empty desired name keeps the current selection if it is still listed; otherwise the
        ' first entry is selected.
        UpdateTendonSectionNameList("")
        ' This subscription stays in place until RemoveEventHandlers removes it, so the two must
        ' stay paired.
        AddHandler Events.TendonPropertiesChanged, AddressOf TendonPropertiesChanged

        CreateView(ViewEnum.TendonLayoutData, Nothing)
    End Sub

    ''' <summary>
    ''' Undoes the subscription made in DoNewActions after the base class has removed its own
    ''' handlers.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        RemoveHandler Events.TendonPropertiesChanged, AddressOf TendonPropertiesChanged
    End Sub

    Public Property OneFrameSection() As SAP2000Form.SECTIONARRAY
        Get
            Return _OneFrameSection
        End Get
        Set(ByVal value As SAP2000Form.SECTIONARRAY)
            _OneFrameSection = value
        End Set
    End Property


#End Region 'Imports and Dims

#Region "Imported Commands And Definitions"
    ''' <summary>
    ''' Each read returns a new command object that wraps the same action. Execution is allowed only
    ''' while ModelIsUnlockedShared is True.
    ''' </summary>
    Public ReadOnly Property DefineTendonSectionCommand() As DefineTendonSectionCommandDelegate
        Get
            Return New DefineTendonSectionCommandDelegate(AddressOf DefineTendonSection)
        End Get
    End Property

    Public ReadOnly Property GenerateTendonGrid() As DefineTendonSectionCommandDelegate
        Get
            Return New DefineTendonSectionCommandDelegate(AddressOf DefineTendonSection)
        End Get
    End Property

    Public ReadOnly Property SetMiddleSpanCommand() As SetMiddleSpanCommandDelegate
        Get
            Return New SetMiddleSpanCommandDelegate(AddressOf PickTendonMiddleSpan)
        End Get
    End Property

    ''' <summary>
    ''' These command types differ only in the action they wrap. Every one of them gates CanExecute
    ''' on the same shared unlock flag.
    ''' </summary>
    Public Class DefineTendonSectionCommandDelegate
        Inherits DelegateCommand
        Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return ModelIsUnlockedShared
        End Function
    End Class

    Public Class SetMiddleSpanCommandDelegate
        Inherits DelegateCommand
        Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return ModelIsUnlockedShared
        End Function
    End Class

#End Region 'Imported Commands And Definitions

#Region "Public Commands And Definitions"

    Private _HarpingDataSymmetrical As Boolean
    ''' <summary>
    ''' While symmetric, the right-hand display texts read the left value. Toggling this flag
    ''' therefore raises change notices for both right-hand texts and for the negated flag.
    ''' </summary>
    Public Property HarpingDataSymmetrical() As Boolean
        Get
            Return _HarpingDataSymmetrical
        End Get
        Set(ByVal value As Boolean)
            _HarpingDataSymmetrical = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.HarpingDataSymmetrical))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.HarpingDataNotSymmetrical))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtHarpedDistanceAbsoluteRight))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtHarpedDistanceRelativeRight))
        End Set
    End Property

    ''' <summary>
    ''' Negation of HarpingDataSymmetrical, for bindings that enable the right-hand fields. It has
    ''' no field of its own and is notified by the HarpingDataSymmetrical setter.
    ''' </summary>
    Public ReadOnly Property HarpingDataNotSymmetrical() As Boolean
        Get
            Return Not _HarpingDataSymmetrical
        End Get
    End Property

    Private _DebondingDataSymmetrical As Boolean
    ''' <summary>
    ''' Same pattern as harping. While symmetric, the right-hand debonding texts follow the left
    ''' value, so their notices are raised here.
    ''' </summary>
    Public Property DebondingDataSymmetrical() As Boolean
        Get
            Return _DebondingDataSymmetrical
        End Get
        Set(ByVal value As Boolean)
            _DebondingDataSymmetrical = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.DebondingDataSymmetrical))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.DebondingDataNotSymmetrical))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtDebondedDistanceAbsoluteRight))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtDebondedDistanceRelativeRight))
        End Set
    End Property

    Public ReadOnly Property DebondingDataNotSymmetrical() As Boolean
        Get
            Return Not _DebondingDataSymmetrical
        End Get
    End Property

    ''' <summary>
    ''' The modify command edits the working tendon load in its own editor. The add and show
    ''' commands both open the model's tendon load definition form.
    ''' </summary>
    Public ReadOnly Property ModifyShowTendonLoadsCommand() As ModifyShowTendonLoadsCommandDelegate
        Get
            Return New ModifyShowTendonLoadsCommandDelegate(AddressOf ModifyShowTendonLoads)
        End Get
    End Property

    Public ReadOnly Property AddTendonLoadsCommand() As DefineTendonLoadsCommandDelegate
        Get
            Return New DefineTendonLoadsCommandDelegate(AddressOf AddTendonLoads)
        End Get
    End Property
    Public ReadOnly Property ShowTendonLoadsCommand() As DefineTendonLoadsCommandDelegate
        Get
            Return New DefineTendonLoadsCommandDelegate(AddressOf ShowTendonLoads)
        End Get
    End Property

    Public Class ModifyShowTendonLoadsCommandDelegate
        Inherits DelegateCommand
        Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return ModelIsUnlockedShared
        End Function
    End Class

    Public Class DefineTendonLoadsCommandDelegate
        Inherits DelegateCommand
        Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return ModelIsUnlockedShared
        End Function
    End Class

    ''' <summary>
    ''' Returns a fresh copy, so a binding cannot change the internal list and each notification
    ''' hands the view a new list object. The other name list properties work the same way.
    ''' </summary>
    Public ReadOnly Property TendonSectionNameList() As List(Of String)
        Get
            Dim result As New List(Of String)
            For i = 0 To _TendonSectionNameList.Count - 1
                result.Add(_TendonSectionNameList.Item(i))
            Next
            Return result
        End Get
    End Property

    Public ReadOnly Property TendonLoadsNameList() As List(Of String)
        Get
            Dim result As New List(Of String)
            For i = 0 To _TendonLoadsNameList.Count - 1
                result.Add(_TendonLoadsNameList.Item(i))
            Next
            Return result
        End Get
    End Property


    ''' <summary>
    ''' True when at least one alive tendon property exists. UpdateTendonSectionNameList raises its
    ''' notice after every refresh.
    ''' </summary>
    Public ReadOnly Property TendonSectionExist() As Boolean
        Get
            Return _TendonSectionNameList.Count > 0
        End Get
    End Property

    Public ReadOnly Property TendonLoadsExist() As Boolean
        Get
            Return _TendonLoadsNameList.Count > 0
        End Get
    End Property
    ''' <summary>
    ''' Plain setter without a notification. UpdateTendonSectionNameList writes the backing field
    ''' directly and raises the notice itself.
    ''' </summary>
    Public Property SelectedTendonSectionName() As String
        Get
            Return _SelectedTendonSectionName
        End Get
        Set(ByVal value As String)
            _SelectedTendonSectionName = value
        End Set
    End Property

    ''' <summary>
    ''' Same as SelectedTendonSectionName, maintained by UpdateTendonLoadsNameList.
    ''' </summary>
    Public Property SelectedTendonLoadsName() As String
        Get
            Return _SelectedTendonLoadsName
        End Get
        Set(ByVal value As String)
            _SelectedTendonLoadsName = value
        End Set
    End Property


    ''' <summary>
    ''' Copy of _NameList, which FillNameList and AfterFillNameList maintain.
    ''' </summary>
    Public ReadOnly Property NameList() As List(Of String)
        Get
            Dim result As New List(Of String)
            For i = 0 To _NameList.Count - 1
                result.Add(_NameList.Item(i))
            Next
            Return result
        End Get
    End Property


    ''' <summary>
    ''' Plain setter. AfterFillNameList raises the notice after it has corrected the selection.
    ''' </summary>
    Public Property SelectedName() As String
        Get
            Return _SelectedName
        End Get
        Set(ByVal value As String)
            _SelectedName = value
        End Set
    End Property


    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.hlpFormDefFrameSecTendonLayoutData
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.hlpFormDefFrameSecTendonLayoutData
        End Get
    End Property

    Public ReadOnly Property TendonTypeNameList() As List(Of String)
        Get
            Dim result As New List(Of String)
            For i = 0 To _TendonTypeNameList.Count - 1
                result.Add(_TendonTypeNameList.Item(i))
            Next
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Setting a description converts it back to the enum through its cDescription text. It then
    ''' raises notices for the name and for all four kind flags, so for a known description exactly
    ''' one flag reads True.
    ''' </summary>
    Public Property SelectedTendonTypeName() As String
        Get
            Return _SelectedTendonTypeName
        End Get
        Set(ByVal value As String)
            _SelectedTendonTypeName = value
            ' The lookup matches the description text. These texts must stay equal to those added
            ' in DoNewActions, or the conversion finds no match.
            _TendonType = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eTendonType), _SelectedTendonTypeName, False)
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.SelectedTendonTypeName))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.TendonTypeStraightSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.TendonTypeHarpedSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.TendonTypeDebondedSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.TendonTypeHarpedAndDebondedSelected))

        End Set
    End Property

    ''' <summary>
    ''' Read-only views of the kind and distance fields. Their notices are raised by the setters of
    ''' TendonType, SelectedTendonTypeName, HarpingDistanceType and DebondingDistanceType.
    ''' </summary>
    Public ReadOnly Property TendonTypeHarpedSelected() As Boolean
        Get
            Return _TendonType = eTendonType.Harped
        End Get
    End Property
    Public ReadOnly Property TendonTypeDebondedSelected() As Boolean
        Get
            Return _TendonType = eTendonType.Debonded
        End Get
    End Property
    Public ReadOnly Property TendonTypeStraightSelected() As Boolean
        Get
            Return _TendonType = eTendonType.Straight
        End Get
    End Property
    Public ReadOnly Property TendonTypeHarpedAndDebondedSelected() As Boolean
        Get
            Return _TendonType = eTendonType.HarpedAndDebonded
        End Get
    End Property
    Public ReadOnly Property DistanceTypeRelativeSelected() As Boolean
        Get
            Return _DistanceType = eDistanceType.Relative
        End Get
    End Property
    Public ReadOnly Property HarpingDistanceTypeRelativeSelected() As Boolean
        Get
            Return _HarpingDistanceType = eDistanceType.Relative
        End Get
    End Property
    Public ReadOnly Property DebondingDistanceTypeRelativeSelected() As Boolean
        Get
            Return _DebondingDistanceType = eDistanceType.Relative
        End Get
    End Property

    ''' <summary>
    ''' Sets the kind by enum value and raises the same flag notices as SelectedTendonTypeName, but
    ''' leaves _SelectedTendonTypeName unchanged.
    ''' </summary>
    Public Property TendonType() As eTendonType
        Get
            Return _TendonType
        End Get
        Set(ByVal value As eTendonType)
            _TendonType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, eTendonType)(Function(obj) obj.TendonType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.TendonTypeStraightSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.TendonTypeHarpedSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.TendonTypeDebondedSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.TendonTypeHarpedAndDebondedSelected))

        End Set
    End Property

    Public ReadOnly Property DistanceTypeAbsoluteSelected() As Boolean
        Get
            Return _DistanceType = eDistanceType.Absolute
        End Get
    End Property
    Public ReadOnly Property HarpingDistanceTypeAbsoluteSelected() As Boolean
        Get
            Return _HarpingDistanceType = eDistanceType.Absolute
        End Get
    End Property
    Public ReadOnly Property DebondingDistanceTypeAbsoluteSelected() As Boolean
        Get
            Return _DebondingDistanceType = eDistanceType.Absolute
        End Get
    End Property

    ''' <summary>
    ''' Switching the harping kind changes only which pair is shown and saved. The values of both
    ''' pairs are kept.
    ''' </summary>
    Public Property HarpingDistanceType() As eDistanceType
        Get
            Return _HarpingDistanceType
        End Get
        Set(ByVal value As eDistanceType)
            _HarpingDistanceType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, eDistanceType)(Function(obj) obj.HarpingDistanceType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.HarpingDistanceTypeRelativeSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.HarpingDistanceTypeAbsoluteSelected))
        End Set
    End Property

    ''' <summary>
    ''' Same as HarpingDistanceType, for the debonding pair.
    ''' </summary>
    Public Property DebondingDistanceType() As eDistanceType
        Get
            Return _DebondingDistanceType
        End Get
        Set(ByVal value As eDistanceType)
            _DebondingDistanceType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, eDistanceType)(Function(obj) obj.DebondingDistanceType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.DebondingDistanceTypeRelativeSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.DebondingDistanceTypeAbsoluteSelected))
        End Set
    End Property

    ''' <summary>
    ''' The relative distances share one attribute set: a value must be entered, must parse as a
    ''' number and must lie in 0..1 inclusive. Values pass through TextBoxUnitConverter with the
    ''' relative length unit type.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.LengthRel)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(BetweenZeroAndOneInclusive_ValidationRule)})> _
    Public Property HarpedDistanceRelativeLeft() As cValueDouble
        Get
            Return _HarpedDistanceRelativeLeft
        End Get
        Set(ByVal value As cValueDouble)
            _HarpedDistanceRelativeLeft = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, cValueDouble)(Function(obj) obj.HarpedDistanceRelativeLeft))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.LengthRel)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(BetweenZeroAndOneInclusive_ValidationRule)})> _
    Public Property HarpedDistanceRelativeRight() As cValueDouble
        Get
            Return _HarpedDistanceRelativeRight
        End Get
        Set(ByVal value As cValueDouble)
            _HarpedDistanceRelativeRight = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, cValueDouble)(Function(obj) obj.HarpedDistanceRelativeRight))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.LengthRel)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(BetweenZeroAndOneInclusive_ValidationRule)})> _
    Public Property DebondedDistanceRelativeLeft() As cValueDouble
        Get
            Return _DebondedDistanceRelativeLeft
        End Get
        Set(ByVal value As cValueDouble)
            _DebondedDistanceRelativeLeft = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, cValueDouble)(Function(obj) obj.DebondedDistanceRelativeLeft))
            ' Besides the value itself, the left text is re-notified here. The right text is
            ' re-notified only through the handler that WindowActivated hooks.
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtDebondedDistanceRelativeLeft))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.LengthRel)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(BetweenZeroAndOneInclusive_ValidationRule)})> _
    Public Property DebondedDistanceRelativeRight() As cValueDouble
        Get
            Return _DebondedDistanceRelativeRight
        End Get
        Set(ByVal value As cValueDouble)
            _DebondedDistanceRelativeRight = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, cValueDouble)(Function(obj) obj.DebondedDistanceRelativeRight))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtDebondedDistanceRelativeRight))
        End Set
    End Property

    ''' <summary>
    ''' Absolute distances use plain length units and only have to be at least zero. Nothing here
    ''' bounds them by the member length.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.Length)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule)})> _
    Public Property HarpedDistanceAbsoluteLeft() As cValueDouble
        Get
            Return _HarpedDistanceAbsoluteLeft
        End Get
        Set(ByVal value As cValueDouble)
            _HarpedDistanceAbsoluteLeft = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, cValueDouble)(Function(obj) obj.HarpedDistanceAbsoluteLeft))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.Length)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule)})> _
    Public Property HarpedDistanceAbsoluteRight() As cValueDouble
        Get
            Return _HarpedDistanceAbsoluteRight
        End Get
        Set(ByVal value As cValueDouble)
            _HarpedDistanceAbsoluteRight = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, cValueDouble)(Function(obj) obj.HarpedDistanceAbsoluteRight))
        End Set
    End Property
    <UnitType(cDisplayUnit.eType.Length)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule)})> _
    Public Property DebondedDistanceAbsoluteLeft() As cValueDouble
        Get
            Return _DebondedDistanceAbsoluteLeft
        End Get
        Set(ByVal value As cValueDouble)
            _DebondedDistanceAbsoluteLeft = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, cValueDouble)(Function(obj) obj.DebondedDistanceAbsoluteLeft))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.Length)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule), GetType(GreaterThanOrEqualToZero_ValidationRule)})> _
    Public Property DebondedDistanceAbsoluteRight() As cValueDouble
        Get
            Return _DebondedDistanceAbsoluteRight
        End Get
        Set(ByVal value As cValueDouble)
            _DebondedDistanceAbsoluteRight = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, cValueDouble)(Function(obj) obj.DebondedDistanceAbsoluteRight))
        End Set
    End Property

    ''' <summary>
    ''' Cover and spacing only have to be numeric. GenerateTendonGridPoint rejects a zero value
    ''' later with a message, because a zero spacing would be used as a loop step.
    ''' </summary>
    <UnitType(cDisplayUnit.eType.ThickDim)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})> _
    Public Property BottomCoverThickness() As cValueDouble
        Get
            Return _BottomCoverThickness
        End Get
        Set(ByVal value As cValueDouble)
            _BottomCoverThickness = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, cValueDouble)(Function(obj) obj.BottomCoverThickness))
        End Set
    End Property

    <UnitType(cDisplayUnit.eType.ThickDim)> _
    <MultiValueConverter(GetType(TextBoxUnitConverter))> _
    <Validation(New Type() {GetType(ValueMustBeInput_ValidationRule), GetType(ValueMustPassCheckNum_ValidationRule)})> _
    Public Property TendonSpacing() As cValueDouble
        Get
            Return _TendonSpacing
        End Get
        Set(ByVal value As cValueDouble)
            _TendonSpacing = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, cValueDouble)(Function(obj) obj.TendonSpacing))
        End Set
    End Property

    ''' <summary>
    ''' Display text for the left relative harping distance: up to four decimals, then " L".
    ''' Example: 0.25 gives "0.25 L", and 0.123456 gives "0.1235 L".
    ''' </summary>
    Public ReadOnly Property TxtHarpedDistanceRelativeLeft() As String
        Get
            Dim txtLength As New System.Text.StringBuilder
            txtLength.Append(_HarpedDistanceRelativeLeft.Value.ToString("0.####"))
            txtLength.Append(Space(1))
            txtLength.Append("L")
            Return txtLength.ToString
        End Get
    End Property

    ''' <summary>
    ''' While symmetric, the right text shows the left value, so the right field visibly follows the
    ''' left one. The stored right value is not changed.
    ''' </summary>
    Public ReadOnly Property TxtHarpedDistanceRelativeRight() As String
        Get
            Dim txtLength As New System.Text.StringBuilder
            If HarpingDataSymmetrical Then
                txtLength.Append(_HarpedDistanceRelativeLeft.Value.ToString("0.####"))
            Else
                txtLength.Append(_HarpedDistanceRelativeRight.Value.ToString("0.####"))
            End If
            txtLength.Append(Space(1))
            txtLength.Append("L")
            Return txtLength.ToString
        End Get
    End Property

    ''' <summary>
    ''' Absolute texts use up to three decimals followed by the value's own unit text. Example:
    ''' 12.3456 with unit text "m" gives "12.346 m".
    ''' </summary>
    Public ReadOnly Property TxtHarpedDistanceAbsoluteLeft() As String
        Get
            Dim txtLength As New System.Text.StringBuilder
            txtLength.Append(_HarpedDistanceAbsoluteLeft.Value.ToString("0.###"))
            txtLength.Append(Space(1))
            txtLength.Append(_HarpedDistanceAbsoluteLeft.UnitsText)
            Return txtLength.ToString
        End Get
    End Property

    ''' <summary>
    ''' When symmetric, the number comes from the left value but the unit text still comes from the
    ''' right one. Both values carry the same unit type attribute, so the text reads consistently.
    ''' </summary>
    Public ReadOnly Property TxtHarpedDistanceAbsoluteRight() As String
        Get
            Dim txtLength As New System.Text.StringBuilder
            If HarpingDataSymmetrical Then
                txtLength.Append(_HarpedDistanceAbsoluteLeft.Value.ToString("0.###"))
            Else
                txtLength.Append(_HarpedDistanceAbsoluteRight.Value.ToString("0.###"))
            End If
            txtLength.Append(Space(1))
            txtLength.Append(_HarpedDistanceAbsoluteRight.UnitsText)
            Return txtLength.ToString
        End Get
    End Property

    Public ReadOnly Property TxtDebondedDistanceRelativeLeft() As String
        Get
            Dim txtLength As New System.Text.StringBuilder
            txtLength.Append(_DebondedDistanceRelativeLeft.Value.ToString("0.####"))
            txtLength.Append(Space(1))
            txtLength.Append("L")
            Return txtLength.ToString
        End Get
    End Property

    Public ReadOnly Property TxtDebondedDistanceRelativeRight() As String
        Get
            Dim txtLength As New System.Text.StringBuilder
            If DebondingDataSymmetrical Then
                txtLength.Append(_DebondedDistanceRelativeLeft.Value.ToString("0.####"))
            Else
                txtLength.Append(_DebondedDistanceRelativeRight.Value.ToString("0.####"))
            End If
            txtLength.Append(Space(1))
            txtLength.Append("L")
            Return txtLength.ToString
        End Get
    End Property


    Public ReadOnly Property TxtDebondedDistanceAbsoluteLeft() As String
        Get
            Dim txtLength As New System.Text.StringBuilder
            txtLength.Append(_DebondedDistanceAbsoluteLeft.Value.ToString("0.###"))
            txtLength.Append(Space(1))
            txtLength.Append(_DebondedDistanceAbsoluteLeft.UnitsText)
            Return txtLength.ToString
        End Get
    End Property

    Public ReadOnly Property TxtDebondedDistanceAbsoluteRight() As String
        Get
            Dim txtLength As New System.Text.StringBuilder
            If DebondingDataSymmetrical Then
                txtLength.Append(_DebondedDistanceAbsoluteLeft.Value.ToString("0.###"))
            Else
                txtLength.Append(_DebondedDistanceAbsoluteRight.Value.ToString("0.###"))
            End If
            txtLength.Append(Space(1))
            txtLength.Append(_DebondedDistanceAbsoluteRight.UnitsText)
            Return txtLength.ToString
        End Get
    End Property


    ''' <summary>
    ''' Regenerates the grid on demand. The Boolean result of GetTendonGridPoints is dropped, so a
    ''' refused regeneration simply leaves the grid as it was.
    ''' </summary>
    Public ReadOnly Property GenerateTendonGridCommand() As DelegateCommand
        Get
            Return New DelegateCommand(Sub() GetTendonGridPoints())
        End Get
    End Property

#End Region 'Public Commands And Definitions

#Region "Private Methods and Definitions"

    ''' <summary>
    ''' Draws the section outline and the candidate grid onto a background canvas. It maps model
    ''' coordinates to pixels with one scale for both axes, chosen so the outline fits inside a
    ''' 10-pixel margin, and stores that mapping in the draw fields. SectionPoints must hold at
    ''' least one point, since Max and Min throw on an empty sequence.
    ''' </summary>
    Private Sub DrawBackgroundNow(ByRef backgroundCancas As Canvas)
        Dim vertical, horizontal, maxX, minX, maxY, minY As Double
        Dim thicknessOutline As Integer = 1
        Dim marginWidth As Integer = 10
        Dim pointThickness As Integer = 3
        Dim colorOutline As Brush = Brushes.Black

        If backgroundCancas Is Nothing Then Exit Sub
        If (SectionPoints Is Nothing) Or (TendonGridPoints Is Nothing) Then Exit Sub

        backgroundCancas.Children.Clear()

        backgroundCancas.Background = Brushes.White
        maxX = SectionPoints.Max(Function(p As Windows.Point) p.X)
        minX = SectionPoints.Min(Function(p As Windows.Point) p.X)
        maxY = SectionPoints.Max(Function(p As Windows.Point) p.Y)
        minY = SectionPoints.Min(Function(p As Windows.Point) p.Y)
        ' Model units per pixel in each direction; the larger value wins so the whole outline
        ' fits. Example: a 2.0 by 1.0 outline on a 420 by 320 canvas gives 2/400 = 0.005 and 1/300
        ' ≈ 0.0033, so the scale is 0.005.
        horizontal = (maxX - minX) / (backgroundCancas.ActualWidth - 2 * marginWidth)
        vertical = (maxY - minY) / (backgroundCancas.ActualHeight - 2 * marginWidth)
        drawScalefactor = horizontal

        If vertical > drawScalefactor Then drawScalefactor = vertical
        ' An outline with no extent in either direction would give a zero scale and a division by
        ' zero below, so 1.0 is used instead.
        If drawScalefactor = 0.0 Then drawScalefactor = 1.0

        ' The drawing window is centered on the outline. Continuing the example with x from -1 to
        ' 1 and y from 0 to 1: drawLeft = -0.5*420*0.005 = -1.05, so x = -1 maps to
        ' (−1+1.05)/2.1*420 = 10 pixels, which is exactly the margin.
        Dim drawCenter As Double = 0.5 * (maxX + minX)
        drawLeft = drawCenter - 0.5 * backgroundCancas.ActualWidth * drawScalefactor
        drawCenter = 0.5 * (maxY + minY)
        ' drawTop lies above the center because pixel y grows downward while model y grows upward,
        ' and the mapping subtracts from it to flip the axis. In the example drawTop = 0.5 + 0.8 =
        ' 1.3, so y = 1 maps to (1.3−1)/1.6*320 = 60 pixels.
        drawTop = drawCenter + 0.5 * backgroundCancas.ActualHeight * drawScalefactor
        drawWidth = backgroundCancas.ActualWidth * drawScalefactor
        drawHeight = backgroundCancas.ActualHeight * drawScalefactor
        Dim pCrosssection As New Polygon
        Dim ellipseCrossTendon As Ellipse
        Dim x, y, scaledX, scaledY As Double
        'Draw Crosssection
        pCrosssection.Stroke = Brushes.Black
        pCrosssection.StrokeThickness = 1.0
        ' Each vertex is mapped with the same formula as ScalePointListOnCanvas, so the outline
        ' and any points scaled for this canvas line up.
        For i = 0 To SectionPoints.Count - 1
            ellipseCrossTendon = New Ellipse
            ellipseCrossTendon.Stroke = colorOutline
            ellipseCrossTendon.Fill = colorOutline
            ellipseCrossTendon.Width = 2 * pointThickness
            ellipseCrossTendon.Height = 2 * pointThickness
            x = (SectionPoints(i).X - drawLeft) / drawWidth
            y = (drawTop - SectionPoints(i).Y) / drawHeight
            scaledX = x * backgroundCancas.ActualWidth
            scaledY = y * backgroundCancas.ActualHeight
            pCrosssection.Points.Add(New Windows.Point(scaledX, scaledY))
        Next
        backgroundCancas.Children.Add(pCrosssection)
        'draw tendongridpoints
        For i = 0 To ScaledTendonGridPoints.Count - 1
            ellipseCrossTendon = New Ellipse
            ellipseCrossTendon.Stroke = colorOutline
            ellipseCrossTendon.Width = 2 * pointThickness
            ellipseCrossTendon.Height = 2 * pointThickness
            Canvas.SetLeft(ellipseCrossTendon, ScaledTendonGridPoints(i).X - pointThickness)
            Canvas.SetTop(ellipseCrossTendon, ScaledTendonGridPoints(i).Y - pointThickness)
            backgroundCancas.Children.Add(ellipseCrossTendon)
        Next

    End Sub

    ''' <summary>
    ''' Draws placed tendons onto a foreground canvas from points already in pixels. Straight
    ''' tendons are filled black circles and debonded ones are green diamonds. Each harped tendon is
    ''' a filled blue square at its key plus a white square at its value. The canvas is cleared
    ''' first, so each call redraws from scratch.
    ''' </summary>
    Public Sub DrawForegroundNow(ByRef foregroundCanvas As Canvas, ByVal ScaledStraightTendonPoints As List(Of Windows.Point), ByVal ScaledDebondedTendonPoints As List(Of Windows.Point), ByVal ScaledHarpedTendonsDictionary As Dictionary(Of Windows.Point, Windows.Point))
        If foregroundCanvas Is Nothing Then Exit Sub

        foregroundCanvas.Children.Clear()

        Dim pointThickness As Integer = 3
        Dim colorOutline As Brush = Brushes.Black
        Dim colorPolygon As Brush = Brushes.Green
        Dim colorRectangleOutline As Brush = Brushes.Blue
        Dim colorRectangleFill As Brush = Brushes.White
        Dim ellipseCrossTendon As Ellipse
        Dim rectangleCrossTendon As Rectangle
        Dim polygonCrossTendon As Polygon
        'Draw crossing tendons
        For Each oneTendonPoint In ScaledStraightTendonPoints
            ellipseCrossTendon = New Ellipse
            ellipseCrossTendon.Stroke = colorOutline
            ellipseCrossTendon.Width = 2 * pointThickness
            ellipseCrossTendon.Height = 2 * pointThickness
            ellipseCrossTendon.Fill = colorOutline
            Canvas.SetLeft(ellipseCrossTendon, oneTendonPoint.X - pointThickness)
            Canvas.SetTop(ellipseCrossTendon, oneTendonPoint.Y - pointThickness)
            foregroundCanvas.Children.Add(ellipseCrossTendon)
        Next
        For Each oneTendonPoint In ScaledDebondedTendonPoints
            polygonCrossTendon = New Polygon
            polygonCrossTendon.Stroke = colorPolygon
            ' The four vertices are the right, top, left and bottom midpoints of a 6 by 6 box,
            ' forming a diamond. Shifting the box by 3 pixels centers it on the tendon point.
            Dim pointVertex As New Windows.Point(2 * pointThickness, pointThickness)
            Dim pointRight As New Windows.Point(pointThickness, 0)
            Dim pointLeft As New Windows.Point(0, pointThickness)
            Dim pointBottom As New Windows.Point(pointThickness, 2 * pointThickness)
            polygonCrossTendon.Points.Add(pointVertex)
            polygonCrossTendon.Points.Add(pointRight)
            polygonCrossTendon.Points.Add(pointLeft)
            polygonCrossTendon.Points.Add(pointBottom)
            polygonCrossTendon.Fill = colorPolygon
            Canvas.SetLeft(polygonCrossTendon, oneTendonPoint.X - pointThickness)
            Canvas.SetTop(polygonCrossTendon, oneTendonPoint.Y - pointThickness)
            foregroundCanvas.Children.Add(polygonCrossTendon)
        Next
        ' Keys are harped positions and values are the positions stored with them in the pick
        ' data's HarpedCorrespondingStraightTendon lists.
        For Each oneTendonPoint In ScaledHarpedTendonsDictionary.Keys
            rectangleCrossTendon = New Rectangle
            rectangleCrossTendon.Stroke = colorRectangleOutline
            rectangleCrossTendon.Width = 2 * pointThickness
            rectangleCrossTendon.Height = 2 * pointThickness
            rectangleCrossTendon.Fill = colorRectangleOutline
            Canvas.SetLeft(rectangleCrossTendon, oneTendonPoint.X - pointThickness)
            Canvas.SetTop(rectangleCrossTendon, oneTendonPoint.Y - pointThickness)
            foregroundCanvas.Children.Add(rectangleCrossTendon)
            rectangleCrossTendon = New Rectangle
            rectangleCrossTendon.Stroke = colorRectangleOutline
            rectangleCrossTendon.Width = 2 * pointThickness
            rectangleCrossTendon.Height = 2 * pointThickness
            rectangleCrossTendon.Fill = colorRectangleFill
            Canvas.SetLeft(rectangleCrossTendon, ScaledHarpedTendonsDictionary(oneTendonPoint).X - pointThickness)
            Canvas.SetTop(rectangleCrossTendon, ScaledHarpedTendonsDictionary(oneTendonPoint).Y - pointThickness)
            foregroundCanvas.Children.Add(rectangleCrossTendon)
        Next

    End Sub

    ''' <summary>
    ''' Variant that rescales the middle-span tendons to the given canvas itself and rebuilds
    ''' ScaledHarpedTendonsDictionary before drawing. It draws every kind as a filled black circle,
    ''' and harped tendons appear only at their dictionary value.
    ''' </summary>
    Private Sub DrawForegroundNow(ByRef foregroundCanvas As Canvas)
        If foregroundCanvas Is Nothing Then Exit Sub
        foregroundCanvas.Children.Clear()
        ScaledHarpedTendonsDictionary.Clear()

        ScaledStraightTendonPoints = ScalePointListOnCanvas(StraightTendonPoints, foregroundCanvas)
        ScaledDebondedTendonPoints = ScalePointListOnCanvas(DebondedTendonPoints, foregroundCanvas)
        Dim ScaledHarpedTendonKeys As List(Of Windows.Point), ScaledHarpedTendonValues As List(Of Windows.Point)
        ' A Dictionary enumerates Keys and Values in matching order. Scaling them as two lists and
        ' pairing them by index therefore rebuilds the same key-to-value pairs in pixels.
        ScaledHarpedTendonKeys = (From spair In HarpedTendonsDictionary.Keys).ToList
        ScaledHarpedTendonKeys = ScalePointListOnCanvas(ScaledHarpedTendonKeys, foregroundCanvas)
        ScaledHarpedTendonValues = (From spair In HarpedTendonsDictionary.Values).ToList
        ScaledHarpedTendonValues = ScalePointListOnCanvas(ScaledHarpedTendonValues, foregroundCanvas)

        For i = 0 To ScaledHarpedTendonKeys.Count - 1
            Call ScaledHarpedTendonsDictionary.Add(ScaledHarpedTendonKeys(i), ScaledHarpedTendonValues(i))
        Next

        Dim pointThickness As Integer = 3
        Dim colorOutline As Brush = Brushes.Black
        Dim colorPolygon As Brush = Brushes.Green
        Dim colorRectangleOutline As Brush = Brushes.Blue
        Dim colorRectangleFill As Brush = Brushes.White
        Dim ellipseCrossTendon As Ellipse
        'Draw crossing tendons

        For Each oneTendonPoint In ScaledStraightTendonPoints
            ellipseCrossTendon = New Ellipse
            ellipseCrossTendon.Stroke = colorOutline
            ellipseCrossTendon.Width = 2 * pointThickness
            ellipseCrossTendon.Height = 2 * pointThickness
            ellipseCrossTendon.Fill = colorOutline
            Canvas.SetLeft(ellipseCrossTendon, oneTendonPoint.X - pointThickness)
            Canvas.SetTop(ellipseCrossTendon, oneTendonPoint.Y - pointThickness)
            foregroundCanvas.Children.Add(ellipseCrossTendon)
        Next
        For Each oneTendonPoint In ScaledDebondedTendonPoints
            ellipseCrossTendon = New Ellipse
            ellipseCrossTendon.Stroke = colorOutline
            ellipseCrossTendon.Width = 2 * pointThickness
            ellipseCrossTendon.Height = 2 * pointThickness
            ellipseCrossTendon.Fill = colorOutline
            Canvas.SetLeft(ellipseCrossTendon, oneTendonPoint.X - pointThickness)
            Canvas.SetTop(ellipseCrossTendon, oneTendonPoint.Y - pointThickness)
            foregroundCanvas.Children.Add(ellipseCrossTendon)
        Next
        For Each oneTendonPoint In ScaledHarpedTendonsDictionary.Keys
            ellipseCrossTendon = New Ellipse
            ellipseCrossTendon.Stroke = colorOutline
            ellipseCrossTendon.Width = 2 * pointThickness
            ellipseCrossTendon.Height = 2 * pointThickness
            ellipseCrossTendon.Fill = colorOutline
            Canvas.SetLeft(ellipseCrossTendon, ScaledHarpedTendonsDictionary(oneTendonPoint).X - pointThickness)
            Canvas.SetTop(ellipseCrossTendon, ScaledHarpedTendonsDictionary(oneTendonPoint).Y - pointThickness)
            foregroundCanvas.Children.Add(ellipseCrossTendon)
        Next

    End Sub

    ''' <summary>
    ''' Draws the scaled middle-span tendon fields onto the given canvas, with the same symbols as
    ''' the public DrawForegroundNow.
    ''' </summary>
    Private Sub DrawForegroundLeftEnd(ByRef foregroundCanvas As Canvas)
        If foregroundCanvas Is Nothing Then Exit Sub
        foregroundCanvas.Children.Clear()

        Dim pointThickness As Integer = 3
        Dim colorOutline As Brush = Brushes.Black
        Dim colorPolygon As Brush = Brushes.Green
        Dim colorRectangleOutline As Brush = Brushes.Blue
        Dim colorRectangleFill As Brush = Brushes.White
        Dim ellipseCrossTendon As Ellipse
        Dim rectangleCrossTendon As Rectangle
        Dim polygonCrossTendon As Polygon
        'Draw crossing tendons
        For Each oneTendonPoint In ScaledStraightTendonPoints
            ellipseCrossTendon = New Ellipse
            ellipseCrossTendon.Stroke = colorOutline
            ellipseCrossTendon.Width = 2 * pointThickness
            ellipseCrossTendon.Height = 2 * pointThickness
            ellipseCrossTendon.Fill = colorOutline
            Canvas.SetLeft(ellipseCrossTendon, oneTendonPoint.X - pointThickness)
            Canvas.SetTop(ellipseCrossTendon, oneTendonPoint.Y - pointThickness)
            foregroundCanvas.Children.Add(ellipseCrossTendon)
        Next
        For Each oneTendonPoint In ScaledDebondedTendonPoints
            polygonCrossTendon = New Polygon
            polygonCrossTendon.Stroke = colorPolygon
            Dim pointVertex As New Windows.Point(2 * pointThickness, pointThickness)
            Dim pointRight As New Windows.Point(pointThickness, 0)
            Dim pointLeft As New Windows.Point(0, pointThickness)
            Dim pointBottom As New Windows.Point(pointThickness, 2 * pointThickness)
            polygonCrossTendon.Points.Add(pointVertex)
            polygonCrossTendon.Points.Add(pointRight)
            polygonCrossTendon.Points.Add(pointLeft)
            polygonCrossTendon.Points.Add(pointBottom)
            polygonCrossTendon.Fill = colorPolygon
            Canvas.SetLeft(polygonCrossTendon, oneTendonPoint.X - pointThickness)
            Canvas.SetTop(polygonCrossTendon, oneTendonPoint.Y - pointThickness)
            foregroundCanvas.Children.Add(polygonCrossTendon)
        Next
        For Each oneTendonPoint In ScaledHarpedTendonsDictionary.Keys
            rectangleCrossTendon = New Rectangle
            rectangleCrossTendon.Stroke = colorRectangleOutline
            rectangleCrossTendon.Width = 2 * pointThickness
            rectangleCrossTendon.Height = 2 * pointThickness
            rectangleCrossTendon.Fill = colorRectangleOutline
            Canvas.SetLeft(rectangleCrossTendon, oneTendonPoint.X - pointThickness)
            Canvas.SetTop(rectangleCrossTendon, oneTendonPoint.Y - pointThickness)
            foregroundCanvas.Children.Add(rectangleCrossTendon)
            rectangleCrossTendon = New Rectangle
            rectangleCrossTendon.Stroke = colorRectangleOutline
            rectangleCrossTendon.Width = 2 * pointThickness
            rectangleCrossTendon.Height = 2 * pointThickness
            rectangleCrossTendon.Fill = colorRectangleFill
            Canvas.SetLeft(rectangleCrossTendon, ScaledHarpedTendonsDictionary(oneTendonPoint).X - pointThickness)
            Canvas.SetTop(rectangleCrossTendon, ScaledHarpedTendonsDictionary(oneTendonPoint).Y - pointThickness)
            foregroundCanvas.Children.Add(rectangleCrossTendon)
        Next
    End Sub

#End Region

#Region "Private Methods And Definitions"
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "TendonLayoutData"
        End Get
    End Property
    ''' <summary>
    ''' Label texts for the view; each one passes its English text through GetTranslation.
    ''' </summary>
    Public ReadOnly Property txtTendonLayoutData() As String
        Get
            Return GetTranslation("Tendon Layout Data")
        End Get
    End Property

    Public ReadOnly Property txtTendonData() As String
        Get
            Return GetTranslation("Tendon Data")
        End Get
    End Property
    Public ReadOnly Property txtTendonType() As String
        Get
            Return GetTranslation("Tendon Type")
        End Get
    End Property
    Public ReadOnly Property txtTendonSection() As String
        Get
            Return GetTranslation("Tendon Section")
        End Get
    End Property
    Public ReadOnly Property txtTendonLayout() As String
        Get
            Return GetTranslation("Tendon Layout")
        End Get
    End Property
    Public ReadOnly Property txtTendonLoads() As String
        Get
            Return GetTranslation("Tendon Loads")
        End Get
    End Property
    Public ReadOnly Property txtModifyShow() As String
        Get
            Return GetTranslation("Modify/Show...")
        End Get
    End Property
    Public ReadOnly Property txtHarpingData() As String
        Get
            Return GetTranslation("Harping Data")
        End Get
    End Property
    Public ReadOnly Property txtSymmetrical() As String
        Get
            Return GetTranslation("Symmetrical")
        End Get
    End Property
    Public ReadOnly Property txtHarpedPointDistanceFromLeftEnd() As String
        Get
            Return GetTranslation("Harped Point Distance from Left End")
        End Get
    End Property
    Public ReadOnly Property txtHarpedPointDistanceFromRightEnd() As String
        Get
            Return GetTranslation("Harped Point Distance from Right End")
        End Get
    End Property
    Public ReadOnly Property txtRelativeDistance() As String
        Get
            Return GetTranslation("Relative Distance")
        End Get
    End Property
    Public ReadOnly Property txtAbsoluteDistance() As String
        Get
            Return GetTranslation("Absolute Distance")
        End Get
    End Property
    Public ReadOnly Property txtDebondingData() As String
        Get
            Return GetTranslation("Debonding Data")
        End Get
    End Property
    Public ReadOnly Property txtDebondedPointDistanceFromLeftEnd() As String
        Get
            Return GetTranslation("Debonded Point Distance from Left End")
        End Get
    End Property
    Public ReadOnly Property txtDebondedPointDistanceFromRightEnd() As String
        Get
            Return GetTranslation("Debonded Point Distance from Right End")
        End Get
    End Property
    Public ReadOnly Property txtGridData() As String
        Get
            Return GetTranslation("Grid Data")
        End Get
    End Property
    Public ReadOnly Property txtBottomCoverThickness() As String
        Get
            Return GetTranslation("Bottom Cover Thickness")
        End Get
    End Property
    Public ReadOnly Property txtTendonSpacing() As String
        Get
            Return GetTranslation("Tendon Spacing")
        End Get
    End Property
    Public ReadOnly Property txtLongitudinalLayout() As String
        Get
            Return GetTranslation("Longitudinal Layout")
        End Get
    End Property

    Public ReadOnly Property txtLeftEnd() As String
        Get
            Return GetTranslation("Left End")
        End Get
    End Property
    Public ReadOnly Property txtMiddleSpan() As String
        Get
            Return GetTranslation("Middle Span")
        End Get
    End Property
    Public ReadOnly Property txtRightEnd() As String
        Get
            Return GetTranslation("Right End")
        End Get
    End Property

#Region " Validation Methods "
    ''' <summary>
    ''' The GetSaved functions expose the shared saved values to SetTextBox, which passes each one
    ''' to the base helper along with the current field.
    ''' </summary>
    Protected Function GetSavedHarpedDistanceRelativeLeft() As Double
        Return SavedLeftHarpDistanceRelative
    End Function
    Protected Function GetSavedHarpedDistanceRelativeRight() As Double
        Return SavedRightHarpDistanceRelative
    End Function

    Protected Function GetSavedHarpedDistanceAbsoluteLeft() As Double
        Return SavedLeftHarpDistanceAbsolute
    End Function
    Protected Function GetSavedHarpedDistanceAbsoluteRight() As Double
        Return SavedRightHarpDistanceAbsolute
    End Function
    Protected Function GetSavedDebondedDistanceRelativeLeft() As Double
        Return SavedLeftDebondedDistanceRelative
    End Function
    Protected Function GetSavedDebondedDistanceRelativeRight() As Double
        Return SavedRightDebondedDistanceRelative
    End Function

    Protected Function GetSavedDebondedDistanceAbsoluteLeft() As Double
        Return SavedLeftDebondedDistanceAbsolute
    End Function
    Protected Function GetSavedDebondedDistanceAbsoluteRight() As Double
        Return SavedRightDebondedDistanceAbsolute
    End Function
    ''' <summary>
    ''' Shared cover and spacing. The shared constructor seeds them, and each instance constructor
    ''' and each save overwrites them.
    ''' </summary>
    Private Shared SavedBottomCoverThickness As Double
    Protected Function GetSavedBottomCoverThickness() As Double
        Return SavedBottomCoverThickness
    End Function
    Private Shared SavedTendonSpacing As Double
    Protected Function GetSavedTendonSpacing() As Double
        Return SavedTendonSpacing
    End Function

    ''' <summary>
    ''' Routes a text box to the base double helper for the ten numeric properties, passing that
    ''' property's saved value and its backing field. It returns False for any other name, and for a
    ''' Nothing text box, so the caller knows the box was not handled.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As System.Windows.Controls.TextBox, ByVal propertyName As String) As Boolean

        If oneTextBox Is Nothing Then Return False


        Dim TendonLayoutDataViewModelType As Type = GetType(TendonLayoutDataViewModel)
        ' Each case passes the name twice, once as given and once as a constant. They are always
        ' equal, because the case matches only that exact text.
        Select Case propertyName
            Case "HarpedDistanceRelativeLeft"
                Const propertyNameHarpedDistanceRelativeLeft As String = "HarpedDistanceRelativeLeft"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, TendonLayoutDataViewModelType, propertyNameHarpedDistanceRelativeLeft, GetSavedHarpedDistanceRelativeLeft(), _HarpedDistanceRelativeLeft)
                Return True
            Case "HarpedDistanceRelativeRight"
                Const propertyNameHarpedDistanceRelativeRight As String = "HarpedDistanceRelativeRight"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, TendonLayoutDataViewModelType, propertyNameHarpedDistanceRelativeRight, GetSavedHarpedDistanceRelativeRight(), _HarpedDistanceRelativeRight)
                Return True

            Case "HarpedDistanceAbsoluteLeft"
                Const propertyNameHarpedDistanceAbsoluteLeft As String = "HarpedDistanceAbsoluteLeft"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, TendonLayoutDataViewModelType, propertyNameHarpedDistanceAbsoluteLeft, GetSavedHarpedDistanceAbsoluteLeft(), _HarpedDistanceAbsoluteLeft)
                Return True
            Case "HarpedDistanceAbsoluteRight"
                Const propertyNameHarpedDistanceAbsoluteRight As String = "HarpedDistanceAbsoluteRight"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, TendonLayoutDataViewModelType, propertyNameHarpedDistanceAbsoluteRight, GetSavedHarpedDistanceAbsoluteRight(), _HarpedDistanceAbsoluteRight)
                Return True
            Case "DebondedDistanceRelativeLeft"
                Const propertyNameDebondedDistanceRelativeLeft As String = "DebondedDistanceRelativeLeft"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, TendonLayoutDataViewModelType, propertyNameDebondedDistanceRelativeLeft, GetSavedDebondedDistanceRelativeLeft(), _DebondedDistanceRelativeLeft)
                Return True
            Case "DebondedDistanceRelativeRight"
                Const propertyNameDebondedDistanceRelativeRight As String = "DebondedDistanceRelativeRight"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, TendonLayoutDataViewModelType, propertyNameDebondedDistanceRelativeRight, GetSavedDebondedDistanceRelativeRight(), _DebondedDistanceRelativeRight)
                Return True
            Case "DebondedDistanceAbsoluteLeft"
                Const propertyNameDebondedDistanceAbsoluteLeft As String = "DebondedDistanceAbsoluteLeft"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, TendonLayoutDataViewModelType, propertyNameDebondedDistanceAbsoluteLeft, GetSavedDebondedDistanceAbsoluteLeft(), _DebondedDistanceAbsoluteLeft)
                Return True
            Case "DebondedDistanceAbsoluteRight"
                Const propertyNameDebondedDistanceAbsoluteRight As String = "DebondedDistanceAbsoluteRight"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, TendonLayoutDataViewModelType, propertyNameDebondedDistanceAbsoluteRight, GetSavedDebondedDistanceAbsoluteRight(), _DebondedDistanceAbsoluteRight)
                Return True
            Case "BottomCoverThickness"
                Const propertyNameBottomCoverThickness As String = "BottomCoverThickness"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, TendonLayoutDataViewModelType, propertyNameBottomCoverThickness, GetSavedBottomCoverThickness(), _BottomCoverThickness)
                Return True

            Case "TendonSpacing"
                Const propertyNameTendonSpacing As String = "TendonSpacing"
                MyBase.SetTextBoxDouble(oneTextBox, propertyName, TendonLayoutDataViewModelType, propertyNameTendonSpacing, GetSavedTendonSpacing(), _TendonSpacing)
                Return True

            Case Else
                Return False
        End Select


    End Function
#End Region 'Validation Methods

#Region " Data Methods "

    ''' <summary>
    ''' Copies every view field into the working record, clones the record into the section and
    ''' refreshes the shared saved values. OK calls it only after validation, so the section changes
    ''' only when the dialog is accepted.
    ''' </summary>
    Protected Sub SaveSharedData()
        '' save the shared data
        _TendonLayoutData.m_TendonType = _TendonType
        _TendonLayoutData.m_IsHarpingDistanceRelative = _HarpingDistanceType = eDistanceType.Relative
        _TendonLayoutData.m_IsDebondingDistanceRelative = _DebondingDistanceType = eDistanceType.Relative
        ' Only the pair matching the distance kind is stored, because the record holds one left
        ' and one right distance plus a relative flag. Example: relative harping at 0.2 and 0.3
        ' stores 0.2, 0.3 and m_IsHarpingDistanceRelative = True.
        If _HarpingDistanceType = eDistanceType.Relative Then
            _TendonLayoutData.m_HarpingDistanceLeftEnd = _HarpedDistanceRelativeLeft.Value
            _TendonLayoutData.m_HarpingDistanceRightEnd = _HarpedDistanceRelativeRight.Value
        Else
            _TendonLayoutData.m_HarpingDistanceLeftEnd = _HarpedDistanceAbsoluteLeft.Value
            _TendonLayoutData.m_HarpingDistanceRightEnd = _HarpedDistanceAbsoluteRight.Value
        End If

        If _DebondingDistanceType = eDistanceType.Relative Then
            _TendonLayoutData.m_DebondingDistanceLeftEnd = _DebondedDistanceRelativeLeft.Value
            _TendonLayoutData.m_DebondingDistanceRightEnd = _DebondedDistanceRelativeRight.Value
        Else
            _TendonLayoutData.m_DebondingDistanceLeftEnd = _DebondedDistanceAbsoluteLeft.Value
            _TendonLayoutData.m_DebondingDistanceRightEnd = _DebondedDistanceAbsoluteRight.Value
        End If

        _TendonLayoutData.m_BottomCoverThickness = _BottomCoverThickness.Value
        _TendonLayoutData.m_TendonSpacing = _TendonSpacing.Value

        _TendonLayoutData.m_HarpingDataSymmetrical = _HarpingDataSymmetrical
        _TendonLayoutData.m_DebondingDataSymmetrical = _DebondingDataSymmetrical
        _TendonLayoutData.m_TendonSectionName = _SelectedTendonSectionName
        ' Marks the record as saved. On reopening, the constructor restores it instead of
        ' reinitializing it from the section, and WindowActivated regenerates its grid.
        _TendonLayoutData.m_SavedTendonLayoutExist = True

        ' A record without loads gets one slot, so the assignment to index 1 below has a target.
        If _TendonLayoutData.NumberTendonLoads = 0 Then
            _TendonLayoutData.NumberTendonLoads = 1
            ReDim _TendonLayoutData.TendonLoads(1)
        End If

        _TendonLayoutData.TendonLoads(1) = _TendonLoad.Clone()
        _TendonLayoutData.PickData = _TendonPickData.Clone()

        ' A clone goes into the section, so further edits to the working record cannot reach it.
        _OneFrameSection.TendonLayoutData(1) = _TendonLayoutData.Clone

        ' All eight shared distances take the current field values of both kinds, whereas the
        ' constructor zeroes the kind not in use.
        SavedLeftHarpDistanceRelative = _HarpedDistanceRelativeLeft.Value
        SavedRightHarpDistanceRelative = _HarpedDistanceRelativeRight.Value
        SavedLeftDebondedDistanceRelative = _DebondedDistanceRelativeLeft.Value
        SavedRightDebondedDistanceRelative = _DebondedDistanceRelativeRight.Value
        SavedLeftHarpDistanceAbsolute = _HarpedDistanceAbsoluteLeft.Value
        SavedRightHarpDistanceAbsolute = _HarpedDistanceAbsoluteRight.Value
        SavedLeftDebondedDistanceAbsolute = _DebondedDistanceAbsoluteLeft.Value
        SavedRightDebondedDistanceAbsolute = _DebondedDistanceAbsoluteRight.Value
        SavedBottomCoverThickness = _BottomCoverThickness.Value
        SavedTendonSpacing = _TendonSpacing.Value

    End Sub

    ''' <summary>
    ''' Opens the picking dialog with the outline, the grid, the symmetry flags, the tendon kind and
    ''' the section, then adopts its pick data. The point lists are cleared before
    ''' GetSavedTendonLayout appends the new positions. Clearing windowInitialized makes
    ''' WindowActivated redo the canvas lookup, rescaling, redrawing and handler hookup.
    ''' </summary>
    Private Sub PickTendonMiddleSpan()
        Dim oneTendonPickData As New TendonPickDataViewModel(SectionPoints, TendonGridPoints, HarpingDataSymmetrical, DebondingDataSymmetrical, SelectedTendonTypeName, _OneFrameSection)
        _TendonPickData = oneTendonPickData._TendonPickData
        ClearTendonPoints()
        Call GetSavedTendonLayout()
        windowInitialized = False
        WindowActivated()
    End Sub


    ''' <summary>
    ''' Opens the model's tendon property definition form.
    ''' </summary>
    Private Sub DefineTendonSection()
        Call CallBackDefinitions.ShowDefineTendonPropsForm()
    End Sub
    ''' <summary>
    ''' Edits a clone of the working load, marked alive, with no parent view model and index -1. The
    ''' result replaces _TendonLoad only when the editor was not cancelled, so cancelling keeps the
    ''' previous load.
    ''' </summary>
    Private Sub ModifyShowTendonLoads()
        Dim oneTendonLoads As SAP2000Form.S_TendonLoad = Nothing
        oneTendonLoads = _TendonLoad.Clone()
        oneTendonLoads.alive = True

        Dim _ThisVM As FrameSectionTendonLoadsViewModel = Nothing
        Dim vm As New FrameSectionTendonLoadViewModel(_ThisVM, oneTendonLoads, -1)
        If Not vm.ViewCancelled Then
            Me._TendonLoad = oneTendonLoads.Clone
        End If
    End Sub

    ''' <summary>
    ''' Add and show both open the same tendon load definition form.
    ''' </summary>
    Private Sub AddTendonLoads()
        Call CallBackDefinitions.ShowDefineTendonLoadsForm()
    End Sub
    Private Sub ShowTendonLoads()
        Call CallBackDefinitions.ShowDefineTendonLoadsForm()
    End Sub

    ''' <summary>
    ''' Rebuilds the loads list while trying to keep the current selection.
    ''' </summary>
    Private Sub TendonLoadsChanged()

        UpdateTendonLoadsNameList(_SelectedTendonLoadsName)

    End Sub

    ''' <summary>
    ''' Sorts _NameList, then keeps the previous selection if it is still present, else selects the
    ''' first name, else sets Nothing for an empty list. Finally it raises notices for the selection
    ''' and the list.
    ''' </summary>
    Protected Sub AfterFillNameList()

        Dim oldSelectedName As String = _SelectedName

        fFormBaseZero.SortListBoxLabels(_NameList)
        If _NameList.Count > 0 Then
            ' An empty previous name counts as no selection, so the first entry is chosen.
            If (oldSelectedName <> "") AndAlso (_NameList.Contains(oldSelectedName)) Then
                _SelectedName = oldSelectedName
            Else
                _SelectedName = _NameList.Item(0)
            End If
        Else
            _SelectedName = Nothing
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.SelectedName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, List(Of String))(Function(obj) obj.NameList))
    End Sub

    ''' <summary>
    ''' Appends every tendon property name to originalList and only the alive ones to _NameList,
    ''' then sorts and fixes the selection. It does not clear _NameList first, so it must be cleared
    ''' beforehand to avoid duplicates.
    ''' </summary>
    Protected Sub FillNameList(ByVal nameList As List(Of String), ByVal originalList As List(Of String))
        Call CallBackDefinitions.GetTendonProps(SAPData.NumberTendonProps, SAPData.TendonProp)
        Dim NumberItems As Integer = SAPData.NumberTendonProps
        For ItemCount As Integer = 1 To NumberItems
            originalList.Add(SAPData.TendonProp(ItemCount).name)
            If SAPData.TendonProp(ItemCount).alive Then
                _NameList.Add(SAPData.TendonProp(ItemCount).name)
            End If
        Next ItemCount

        AfterFillNameList()
    End Sub


    ''' <summary>
    ''' Opens the tendon property definition form, the same form DefineTendonSection opens.
    ''' </summary>
    Private Sub DefineTendonProperties()
        Call CallBackDefinitions.ShowDefineTendonPropsForm()
    End Sub
    ''' <summary>
    ''' Refreshes the section list and keeps the current choice if it survived the change.
    ''' </summary>
    Private Sub TendonPropertiesChanged()
        UpdateTendonSectionNameList(_SelectedTendonSectionName)
    End Sub
    ''' <summary>
    ''' Rebuilds the section list from the model's alive tendon properties, sorted, with an index
    ''' map back to the model order. The selection is the desired name if present, else the current
    ''' one if present, else the first entry, else Nothing. Example: properties Z (alive), B (dead),
    ''' A (alive), sorted to A, Z, give indices 3 and 1.
    ''' </summary>
    Private Sub UpdateTendonSectionNameList(Optional ByVal desiredSelectedName As String = "")

        Dim originalList As New List(Of String)
        _TendonSectionNameList.Clear()

        Call CallBackDefinitions.GetTendonProps(SAPData.NumberTendonProps, SAPData.TendonProp)
        Dim NumberItems As Integer = SAPData.NumberTendonProps
        For ItemCount As Integer = 1 To NumberItems
            originalList.Add(SAPData.TendonProp(ItemCount).name)
            If SAPData.TendonProp(ItemCount).alive Then
                _TendonSectionNameList.Add(SAPData.TendonProp(ItemCount).name)
            End If
        Next ItemCount

        fFormBaseZero.SortListBoxLabels(_TendonSectionNameList)
        '' Get the tendon section index list
        If _TendonSectionNameList.Count > 0 Then
            ReDim _TendonSectionIndexList(_TendonSectionNameList.Count - 1)
            For iSortedList As Integer = 0 To _TendonSectionNameList.Count - 1
                ' IndexOf returns the first match, so a name that appears twice maps to its first
                ' position.
                _TendonSectionIndexList(iSortedList) = originalList.IndexOf(_TendonSectionNameList.Item(iSortedList)) + 1  '' SAP API start counting from 1
            Next iSortedList
        Else
            ' An empty list still gets a one-element array, so the field is never Nothing after a
            ' refresh.
            ReDim _TendonSectionIndexList(0)
        End If

        '' Get the localize _TendonSectionNameList index
        If _TendonSectionNameList.Count > 0 Then
            Dim newName As String = ""

            If (desiredSelectedName <> "") AndAlso (_TendonSectionNameList.Contains(desiredSelectedName)) Then
                newName = desiredSelectedName
            ElseIf (SelectedTendonSectionName <> "") AndAlso (_TendonSectionNameList.Contains(SelectedTendonSectionName)) Then
                newName = SelectedTendonSectionName
            End If

            If newName <> "" Then
                _SelectedTendonSectionName = newName
            Else
                _SelectedTendonSectionName = _TendonSectionNameList.Item(0)
            End If

        Else
            _SelectedTendonSectionName = Nothing
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, List(Of String))(Function(obj) obj.TendonSectionNameList))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.SelectedTendonSectionName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.TendonSectionExist))
    End Sub
    ''' <summary>
    ''' Same rebuild as UpdateTendonSectionNameList, but the names come from the model's NL link
    ''' property collection.
    ''' </summary>
    Private Sub UpdateTendonLoadsNameList(Optional ByVal desiredSelectedName As String = "")
        Dim originalList As New List(Of String)
        _TendonLoadsNameList.Clear()

        Call CallBackDefinitions.GetNLLinkProps(SAPData.NumberNLLinkProps, SAPData.NLLinkProp)
        Dim NumberItems As Integer = SAPData.NumberNLLinkProps
        For ItemCount As Integer = 1 To NumberItems
            originalList.Add(SAPData.NLLinkProp(ItemCount).name)
            If SAPData.NLLinkProp(ItemCount).alive Then
                _TendonLoadsNameList.Add(SAPData.NLLinkProp(ItemCount).name)
            End If
        Next ItemCount

        fFormBaseZero.SortListBoxLabels(_TendonLoadsNameList)
        '' Get the tendon loads index list
        If _TendonLoadsNameList.Count > 0 Then
            ReDim _TendonLoadsIndexList(_TendonLoadsNameList.Count - 1)
            For iSortedList As Integer = 0 To _TendonLoadsNameList.Count - 1
                _TendonLoadsIndexList(iSortedList) = originalList.IndexOf(_TendonLoadsNameList.Item(iSortedList)) + 1   '' SAP API start counting from 1
            Next iSortedList
        Else
            ReDim _TendonLoadsIndexList(0)
        End If

        '' Get the localize _TendonLoadsNameList index
        If _TendonLoadsNameList.Count > 0 Then
            Dim newName As String = ""

            If (desiredSelectedName <> "") AndAlso (_TendonLoadsNameList.Contains(desiredSelectedName)) Then
                newName = desiredSelectedName
            ElseIf (SelectedTendonLoadsName <> "") AndAlso (_TendonLoadsNameList.Contains(SelectedTendonLoadsName)) Then
                newName = SelectedTendonLoadsName
            End If

            If newName <> "" Then
                _SelectedTendonLoadsName = newName
            Else
                _SelectedTendonLoadsName = _TendonLoadsNameList.Item(0)
            End If
        Else
            _SelectedTendonLoadsName = Nothing
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, List(Of String))(Function(obj) obj.TendonLoadsNameList))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.SelectedTendonLoadsName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, Boolean)(Function(obj) obj.TendonLoadsExist))
    End Sub

    ''' <summary>
    ''' Builds the closed outline of the section from its first 14 parameters as 18 vertices in
    ''' model units, centered on x = 0 with the bottom at y = 0, and appends them to SectionPoints.
    ''' The vertices run from the top-left corner across the top, down the right side, across the
    ''' bottom and up the left; each left vertex mirrors a right one.
    ''' </summary>
    Private Function GetSectionPoints(frameSection As SAP2000Form.SECTIONARRAY) As List(Of Windows.Point)

        Dim dim1(4) As Double, dim2(7) As Double, dim3(2) As Double, x(18) As Double, y(18) As Double
        Dim dim4 As Double
        ' Parameters 1 to 4 (dim1) and 12 and 13 (dim3) feed only x values, parameters 5 to 11
        ' (dim2) feed only y values, and parameter 14 (dim4) feeds both. The arrays start at index
        ' 1 to follow the parameter numbering.
        dim1(1) = frameSection.param(1)
        dim1(2) = frameSection.param(2)
        dim1(3) = frameSection.param(3)
        dim1(4) = frameSection.param(4)
        dim2(1) = frameSection.param(5)
        dim2(2) = frameSection.param(6)
        dim2(3) = frameSection.param(7)
        dim2(4) = frameSection.param(8)
        dim2(5) = frameSection.param(9)
        dim2(6) = frameSection.param(10)
        dim2(7) = frameSection.param(11)
        dim3(1) = frameSection.param(12)
        dim3(2) = frameSection.param(13)
        dim4 = frameSection.param(14)

        ' Points 1 to 5 are measured down from the top height dim2(1), and points 6 to 9 are
        ' measured up from the bottom. Points 9 to 12 cut each bottom corner by dim4 in both
        ' directions. Example: dim1(2) = 1.0 and dim4 = 0.1 turn the bottom-right corner into the
        ' segment from (0.5, 0.1) to (0.4, 0).
        x(1) = -dim1(1) / 2.0
        x(2) = dim1(1) / 2.0
        x(3) = dim1(1) / 2.0
        x(4) = dim3(1) / 2.0 + dim1(3)
        x(5) = dim3(1) / 2.0
        x(6) = dim3(2) / 2.0
        x(7) = dim3(2) / 2.0 + dim1(4)
        x(8) = dim1(2) / 2.0
        x(9) = dim1(2) / 2.0
        x(10) = dim1(2) / 2.0 - dim4
        x(11) = -dim1(2) / 2.0 + dim4
        x(12) = -dim1(2) / 2.0
        x(13) = -dim1(2) / 2.0
        x(14) = -dim3(2) / 2.0 - dim1(4)
        x(15) = -dim3(2) / 2.0
        x(16) = -dim3(1) / 2.0
        x(17) = -dim3(1) / 2.0 - dim1(3)
        x(18) = -dim1(1) / 2.0

        y(1) = dim2(1)
        y(2) = dim2(1)
        y(3) = dim2(1) - dim2(2)
        y(4) = dim2(1) - dim2(2) - dim2(3)
        y(5) = dim2(1) - dim2(2) - dim2(3) - dim2(4)
        y(6) = dim2(5) + dim2(6) + dim2(7)
        y(7) = dim2(5) + dim2(6)
        y(8) = dim2(5)
        y(9) = dim4
        y(10) = 0.0
        y(11) = 0.0
        y(12) = dim4
        y(13) = dim2(5)
        y(14) = dim2(5) + dim2(6)
        y(15) = dim2(5) + dim2(6) + dim2(7)
        y(16) = dim2(1) - dim2(2) - dim2(3) - dim2(4)
        y(17) = dim2(1) - dim2(2) - dim2(3)
        y(18) = dim2(1) - dim2(2)
        ' The count of 18 is fixed here, and GenerateTendonGridPoint also copies exactly 18
        ' vertices.
        For i = 1 To 18
            Call SectionPoints.Add(New Windows.Point(x(i), y(i)))
        Next

        Return SectionPoints
    End Function
    ''' <summary>
    ''' Decides whether the grid may be rebuilt. When straight tendons are placed and cover or
    ''' spacing differ from the last accepted values, it asks before discarding them: No returns
    ''' False, and Yes rebuilds with clearing. When straight tendons exist and nothing changed, it
    ''' does nothing and returns True.
    ''' </summary>
    Private Function GetTendonGridPoints() As Boolean
        Dim answer As Integer
        ' Only the straight list is checked, so a layout holding only debonded or harped points is
        ' rebuilt without a question.
        If StraightTendonPoints.Count > 0 Then
            If (BottomCoverThickness.Value <> previousBottomCover) OrElse (TendonSpacing.Value <> previousTendonSpacing) Then
                Dim progName As String = ""
                Call CallBackDefinitions.GetProgramName(progName)
                answer = System.Windows.MessageBox.Show("Changing the grid data will delete the existing tendons, do you wish to continue?", progName, MessageBoxButton.YesNo, MessageBoxImage.Question)
                If answer = MessageBoxResult.No Then
                    Return False
                Else
                    Call GenerateTendonGridPoint(True)
                    Return True
                End If
            End If
        End If
        ' Reached when the straight list is empty, or when straight tendons exist and both values
        ' match the accepted ones; only the empty case regenerates.
        If StraightTendonPoints.Count = 0 Then
            Call GenerateTendonGridPoint(True)
        End If

        Return True
    End Function
    ''' <summary>
    ''' Empties all 18 tendon collections, model and scaled, for the middle span and both ends. The
    ''' grid and the pick data are left alone.
    ''' </summary>
    Private Sub ClearTendonPoints()
        StraightTendonPoints.Clear()
        DebondedTendonPoints.Clear()
        HarpedTendonsDictionary.Clear()
        ScaledStraightTendonPoints.Clear()
        ScaledDebondedTendonPoints.Clear()
        ScaledHarpedTendonsDictionary.Clear()
        StraightTendonPointsLeft.Clear()
        DebondedTendonPointsLeft.Clear()
        HarpedTendonsDictionaryLeft.Clear()
        ScaledStraightTendonPointsLeft.Clear()
        ScaledDebondedTendonPointsLeft.Clear()
        ScaledHarpedTendonsDictionaryLeft.Clear()
        StraightTendonPointsRight.Clear()
        DebondedTendonPointsRight.Clear()
        HarpedTendonsDictionaryRight.Clear()
        ScaledStraightTendonPointsRight.Clear()
        ScaledDebondedTendonPointsRight.Clear()
        ScaledHarpedTendonsDictionaryRight.Clear()

    End Sub
    ''' <summary>
    ''' Rebuilds the candidate grid: a rectangular lattice at the given spacing, starting at the
    ''' cover height and offset half a spacing from the centerline. PointInPoly filters it so every
    ''' kept point is inside the outline and at least the cover away from its edges. The grid is
    ''' then rescaled for the main background and all six canvases are redrawn.
    ''' </summary>
    Private Sub GenerateTendonGridPoint(ByVal clearExisting As Boolean)
        ' Clearing drops every picked tendon and resets the pick data of this dialog, because
        ' picks refer to positions on the old grid.
        If clearExisting Then
            TendonGridPoints.Clear()
            ScaledTendonGridPoints.Clear()
            Call ClearTendonPoints()
            _TendonPickData.Initialize()
        End If
        ' A zero cover or spacing stops here with a message. A zero spacing would be a zero loop
        ' step below, and the loops would never end. Any clearing above has already happened by
        ' this point.
        If BottomCoverThickness.Value = 0.0 Then
            Call cPgmMsgBox.Display(String.Format(GetTranslation("Bottom cover thickness cannot be 0!")), MsgBoxStyle.Exclamation, "", False)
            Exit Sub
        End If
        If TendonSpacing.Value = 0.0 Then
            Call cPgmMsgBox.Display(String.Format(GetTranslation("Tendon spacing cannot be 0!")), MsgBoxStyle.Exclamation, "", False)
            Exit Sub
        End If

        Dim maxY As Double = SectionPoints.Max(Function(p As Windows.Point) p.Y)
        Dim minY As Double = SectionPoints.Min(Function(p As Windows.Point) p.Y)
        Dim maxX As Double = SectionPoints.Max(Function(p As Windows.Point) p.X)
        Dim minX As Double = SectionPoints.Min(Function(p As Windows.Point) p.X)

        Dim npoints As Integer = SectionPoints.Count
        ' PointInPoly indexes vertices from 1, so the arrays are one longer than the vertex count
        ' and index 0 is left empty.
        Dim x(npoints + 1), y(npoints + 1) As Double
        Dim tolX, tolY As Double
        For i = 1 To 18
            x(i) = SectionPoints(i - 1).X
            y(i) = SectionPoints(i - 1).Y
        Next
        ' PointInPoly scales this relative tolerance by the outline's bounding-box diagonal. The
        ' absolute tolerance is tolX times 0.0001 ft in database units; with database units in
        ' feet that is 1e-8.
        tolX = 0.0001 '' 0.01 percentile vertical of the section height
        Dim minTolLength As Double = 0.0001 * cDisplayUnit.LengthFactorUnitToDB(cUnits.eLength.Foot)
        tolY = tolX * minTolLength
        '' add tendon points from the bottom cover upwards, from the center to the right
        Dim currentHeight As Double
        Dim currentX As Double
        ' Example: cover 0.05 and spacing 0.1 give rows at 0.05, 0.15, 0.25 and so on up to maxY,
        ' and right-hand columns at 0.05, 0.15 and so on up to maxX. The left loop mirrors these
        ' at -0.05, -0.15 and so on, so no column lies on x = 0 and the lattice is symmetric.
        For currentHeight = BottomCoverThickness.Value To maxY Step TendonSpacing.Value
            For currentX = TendonSpacing.Value / 2.0 To maxX Step TendonSpacing.Value
                If (PointInPoly(currentX, currentHeight, npoints, x, y, tolX, tolY, BottomCoverThickness.Value, False)) Then
                    TendonGridPoints.Add(New Windows.Point(currentX, currentHeight))
                End If
            Next
        Next
        '' add tendon points from the bottom cover upwards, from the center to the left
        For currentHeight = BottomCoverThickness.Value To maxY Step TendonSpacing.Value
            ' With a negative step, this loop runs while currentX stays at or above minX.
            For currentX = -TendonSpacing.Value / 2.0 To minX Step -TendonSpacing.Value
                If (PointInPoly(currentX, currentHeight, npoints, x, y, tolX, tolY, BottomCoverThickness.Value, False)) Then
                    TendonGridPoints.Add(New Windows.Point(currentX, currentHeight))
                End If
            Next
        Next
        ' Removes exact duplicates, so a call without clearing, as WindowActivated makes, does not
        ' double the grid.
        TendonGridPoints = TendonGridPoints.Distinct.ToList
        ' Grid points are scaled only for the main background canvas, and DrawBackgroundNow reuses
        ' these positions on every background canvas.
        ScaledTendonGridPoints = ScalePointListOnCanvas(TendonGridPoints, myBackgroundCanvas)
        Call DrawBackgroundNow(myBackgroundCanvas)
        Call DrawBackgroundNow(myBackgroundCanvasLeftEnd)
        Call DrawBackgroundNow(myBackgroundCanvasRightEnd)
        ' Foregrounds are redrawn from the existing scaled lists. After clearing those lists are
        ' empty, so the placed tendons disappear from view along with their data.
        Call DrawForegroundNow(myForegroundCanvas, ScaledStraightTendonPoints, ScaledDebondedTendonPoints, ScaledHarpedTendonsDictionary)
        Call DrawForegroundNow(myForegroundCanvasLeftEnd, ScaledStraightTendonPointsLeft, ScaledDebondedTendonPointsLeft, ScaledHarpedTendonsDictionaryLeft)
        Call DrawForegroundNow(myForegroundCanvasRightEnd, ScaledStraightTendonPointsRight, ScaledDebondedTendonPointsRight, ScaledHarpedTendonsDictionaryRight)
    End Sub

    ''' <summary>
    ''' Returns True when the point lies inside the outline and keeps at least the cover distance,
    ''' less tolerance, from every vertex and from every edge it projects onto. It combines a
    ''' ray-crossing test with distance checks, and a point within tolerance of an edge returns
    ''' bOkOnSide at once. Vertices are 1-based, and the last one connects back to the first.
    ''' </summary>
    Private Function PointInPoly(ByVal xPoint As Double, ByVal yPoint As Double, ByVal nVertex As Integer, ByVal xVertex() As Double, ByVal yVertex() As Double, ByVal dTolRel As Double, ByVal dTolAbs As Double, ByVal cover As Double, ByVal bOkOnSide As Boolean) As Boolean
        ''-----------------------------------------------------------------------------
        ''--- Determines if point is in polygon including the area along sides
        ''--- This function also checks if the distance to the point is
        ''--- larger than the cover thickness
        ''-----------------------------------------------------------------------------
        Dim i As Integer
        Dim i1 As Integer
        Dim x21 As Double
        Dim x1 As Double
        Dim y21 As Double
        Dim y1 As Double
        Dim d2d21 As Double
        Dim dTol As Double
        Dim xMin As Double
        Dim xMax As Double
        Dim yMin As Double
        Dim yMax As Double
        Dim xC As Double
        Dim yC As Double
        Dim xC1 As Double
        Dim yC1 As Double
        Dim xDist As Double
        Dim yDist As Double
        Dim dDist As Double
        Dim d2dc1 As Double
        Dim d2dcc1 As Double
        Dim dSmall As Double

        ' The function name doubles as the result variable. The crossing test below toggles it, so
        ' it must start False.
        PointInPoly = False

        ' Fewer than three vertices cannot enclose an area.
        If (nVertex <= 2) Then
            Exit Function
        End If

        xMin = xVertex(1)
        yMin = yVertex(1)
        xMax = xMin
        yMax = yMin
        For i = 2 To nVertex
            d2d21 = xVertex(i)
            If (d2d21 < xMin) Then
                xMin = d2d21
            ElseIf (d2d21 > xMax) Then
                xMax = d2d21
            End If
            d2d21 = yVertex(i)
            If (d2d21 < yMin) Then
                yMin = d2d21
            ElseIf (d2d21 > yMax) Then
                yMax = d2d21
            End If
        Next i

        ' A bounding box thinner than the absolute tolerance in either direction is treated as
        ' having no interior.
        If ((xMax - xMin <= dTolAbs) OrElse (yMax - yMin <= dTolAbs)) Then
            Exit Function
        End If

        ' The tolerance scales with the outline size but never drops below the absolute one.
        ' Example: a 2 by 1 box has diagonal √5 ≈ 2.236, so a relative tolerance of 0.0001 gives
        ' about 0.000224.
        dTol = dTolRel * System.Math.Sqrt(System.Math.Pow((xMax - xMin), 2) + System.Math.Pow((yMax - yMin), 2))
        If (dTol < dTolAbs) Then
            dTol = dTolAbs
        End If

        ' Smallest distance found so far to an edge. It starts huge so that any real distance
        ' replaces it.
        dDist = 1.0E+30
        For i = 1 To nVertex
            If (i < nVertex) Then
                i1 = i + 1
            Else
                i1 = 1
            End If
            x21 = xVertex(i1) - xVertex(i)
            y21 = yVertex(i1) - yVertex(i)
            xC = xPoint - xVertex(i)
            yC = yPoint - yVertex(i)
            d2dc1 = Math.Sqrt(System.Math.Pow(xC, 2) + System.Math.Pow(yC, 2))

            xC1 = xVertex(i) - xVertex(i1)
            yC1 = yVertex(i) - yVertex(i1)
            xDist = xPoint - xVertex(i1)
            yDist = yPoint - yVertex(i1)
            d2dcc1 = System.Math.Sqrt(System.Math.Pow(xDist, 2) + System.Math.Pow(yDist, 2))

            'point outside polygon tolerance later will prevent a tendon at that spot
            'point at corner must have a distance of at least the cover thickness
            'point along side must have a distance of at least the cover thickness
            If (d2dc1 < cover - dTol) OrElse (d2dcc1 < cover - dTol) Then
                ' Both ends of every edge are tested, so each vertex is checked twice. Example:
                ' with cover 0.05, a point 0.04 from any vertex fails, because 0.04 < 0.05 −
                ' 0.000224.
                PointInPoly = False
                Exit Function
            End If

            d2d21 = System.Math.Sqrt(System.Math.Pow(x21, 2) + System.Math.Pow(y21, 2))

            ' An edge shorter than the tolerance acts as a single point, and being within
            ' tolerance of its start vertex counts as lying on the outline.
            If (d2d21 <= dTol) Then               'along corner, perpendicular dist and parallel dist
                d2d21 = System.Math.Sqrt(System.Math.Pow(xC, 2) + System.Math.Pow(yC, 2))
                If (d2d21 <= dTol) Then
                    If (bOkOnSide) Then
                        PointInPoly = True
                        Exit Function
                    Else
                        PointInPoly = False
                        Exit Function
                    End If
                End If
            Else                                  'along side
                ' Nearly horizontal edge: the point is on it when its x lies between the edge ends
                ' and its y is within tolerance of the edge height. Such edges never enter the
                ' crossing count, which counts only edges that straddle the point's height.
                If (System.Math.Abs(y21) <= dTol) Then       'perpendicular dist
                    If (x21 > 0.0) Then
                        If (xC >= 0.0) And (xC <= x21) Then   'parallel dist
                            If (System.Math.Abs(yC) <= dTol) Then
                                If (bOkOnSide) Then
                                    PointInPoly = True
                                    Exit Function
                                Else
                                    PointInPoly = False
                                    Exit Function
                                End If
                            End If
                        End If
                    Else
                        If (xC <= 0.0) And (xC >= x21) Then   'parallel dist
                            If (System.Math.Abs(yC) <= dTol) Then
                                If (bOkOnSide) Then
                                    PointInPoly = True
                                    Exit Function
                                Else
                                    PointInPoly = False
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                    'point also needs to be at least as far away as the cover thickness from the polygon side
                    dSmall = System.Math.Abs(yC)
                    ' |yC| is the vertical gap to the edge's line, recorded whether or not the
                    ' point's x falls within the edge.
                    dDist = System.Math.Min(dDist, dSmall)
                Else
                    ' Ray-crossing test toward +x: an edge counts when its end heights lie on
                    ' opposite sides of the point's height and the point lies left of where the
                    ' edge crosses that height. An odd count means the point is inside.
                    If (yVertex(i) > yPoint) <> (yVertex(i1) > yPoint) Then
                        ' xVertex(i) + yC * x21 / y21 is the x where the edge meets the horizontal
                        ' line through the point. y21 is not near zero in this branch, because
                        ' horizontal edges were handled above.
                        If (System.Math.Abs(xPoint - xVertex(i) - yC * x21 / y21) <= dTol) Then
                            If (bOkOnSide) Then
                                PointInPoly = True
                                Exit Function
                            Else
                                PointInPoly = False
                                Exit Function
                            End If
                        Else
                            If (xPoint < xVertex(i) + yC * x21 / y21) Then
                                PointInPoly = Not PointInPoly 'change the truth value
                            End If
                        End If
                    End If
                End If
            End If

            'point also needs to be at least as far away as the cover thickness along corners
            If ((x21 * xC + y21 * yC) > 0.0) AndAlso ((xC1 * xDist + yC1 * yDist) > 0.0) Then
                ' Reached only when the point projects strictly between the edge's two ends, that
                ' is, when both dot products are positive. |x1| divided by the edge length is the
                ' perpendicular distance to the edge. y1 works out to -x1 up to rounding, so the
                ' test below passes and that distance is recorded for every such edge.
                x1 = x21 * yC - y21 * xC
                y1 = xC1 * yDist - yC1 * xDist

                If ((x1 >= 0.0) <> (y1 >= 0.0)) OrElse (System.Math.Abs(x1) <= dTol) OrElse (System.Math.Abs(y1) <= dTol) Then
                    dDist = System.Math.Min(dDist, (System.Math.Abs(x1) / System.Math.Sqrt(System.Math.Pow(x21, 2) + System.Math.Pow(y21, 2))))
                End If
            End If

        Next i

        ' Final cover check for points found inside: a minimum edge distance below the cover, less
        ' tolerance, turns the result into bOkOnSide. Example: rectangle 0..2 by 0..1, cover 0.05,
        ' point (1, 0.03): the bottom edge gives dDist = 0.03 < 0.05 − 0.000224, so with bOkOnSide
        ' False the point is rejected.
        If PointInPoly AndAlso (dDist < cover - dTol) Then
            If (bOkOnSide) Then                                 'still inside within tolerance
                PointInPoly = True
            Else
                PointInPoly = False                                 'we are outside within tolerance
            End If
        End If

    End Function

#End Region

    ''' <summary>
    ''' Scale the point list to fit the canvas
    ''' </summary>
    Protected Function ScalePointListOnCanvas(ByVal pointList As List(Of Windows.Point), ByVal canvas As Canvas) As List(Of Windows.Point)

        ' With no list or no canvas, the input list itself comes back, still in model coordinates.
        ' The caller's scaled field then refers to the same object as the model list.
        If (pointList Is Nothing) Or (canvas Is Nothing) Then
            Return pointList
        Else
            Dim result As New List(Of Windows.Point)
            Dim vertical, horizontal, scaling, scaledX, scaledY, maxX, minX, maxY, minY As Double
            Dim marginWidth As Integer = 10

            ' Same mapping as DrawBackgroundNow, recomputed from the canvas given, so points
            ' scaled here line up with an outline drawn on a canvas of the same size.
            maxX = SectionPoints.Max(Function(p As Windows.Point) p.X)
            minX = SectionPoints.Min(Function(p As Windows.Point) p.X)
            maxY = SectionPoints.Max(Function(p As Windows.Point) p.Y)
            minY = SectionPoints.Min(Function(p As Windows.Point) p.Y)
            horizontal = (maxX - minX) / (canvas.ActualWidth - 2 * marginWidth)
            vertical = (maxY - minY) / (canvas.ActualHeight - 2 * marginWidth)
            scaling = horizontal
            If vertical > scaling Then scaling = vertical
            If scaling = 0.0 Then scaling = 1.0

            Dim drawCenter As Double = 0.5 * (maxX + minX)
            Dim drawLeft As Double = drawCenter - 0.5 * canvas.ActualWidth * scaling
            drawCenter = 0.5 * (maxY + minY)
            Dim drawTop As Double = drawCenter + 0.5 * canvas.ActualHeight * scaling
            Dim drawWidth As Double = canvas.ActualWidth * scaling
            Dim drawHeight As Double = canvas.ActualHeight * scaling
            Dim x, y As Double

            For i = 0 To pointList.Count - 1
                x = (pointList(i).X - drawLeft) / drawWidth
                y = (drawTop - pointList(i).Y) / drawHeight
                scaledX = x * canvas.ActualWidth
                scaledY = y * canvas.ActualHeight
                result.Add(New Windows.Point(scaledX, scaledY))
            Next

            Return result
        End If

    End Function

    ''' <summary>
    ''' Asks the OK command to re-evaluate whether it can run, and raises a change notice under the
    ''' name OKCommand.
    ''' </summary>
    Private Sub FormActivated(ByVal sender As Object, ByVal e As System.EventArgs)

        CType(OKCommand, DelegateCommand).RaiseCanExecuteChanged()

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of SetLimitsViewModel, DelegateCommand)(Function(obj) obj.OKCommand))
    End Sub
#End Region 'Public Methods and Definitions

#Region "Private Methods and Definitions"
    ''' <summary>
    ''' Outline vertices in model units, filled once by GetSectionPoints. The grid, the scaling and
    ''' the drawing all take their extents from it.
    ''' </summary>
    Private SectionPoints As New List(Of Windows.Point)
    ''' <summary>
    ''' Candidate tendon positions in model units. GenerateTendonGridPoint fills it, and it is
    ''' passed to the picking dialog.
    ''' </summary>
    Private TendonGridPoints As New List(Of Windows.Point)
    Private ScaledStraightTendonPoints As New List(Of Windows.Point)
    Private ScaledHarpedTendonPoints As New List(Of Windows.Point)
    Private ScaledDebondedTendonPoints As New List(Of Windows.Point)
    Private ScaledHarpedTendonsDictionary As New Dictionary(Of Windows.Point, Windows.Point)
    Private ScaledSectionPoints As New List(Of Windows.Point)
    ''' <summary>
    ''' Grid positions in pixels for the main background canvas, drawn by DrawBackgroundNow on every
    ''' background.
    ''' </summary>
    Private ScaledTendonGridPoints As New List(Of Windows.Point)
    Private hValue() As Double = Nothing
    Private vValue() As Double = Nothing
    ''' <summary>
    ''' Mapping from the most recent DrawBackgroundNow call: the scale in model units per pixel, the
    ''' model x at the left edge, the model y at the top edge, and the window size in model units.
    ''' </summary>
    Private drawScalefactor As Double
    Private drawLeft As Double
    Private drawTop As Double
    Private drawWidth As Double
    Private drawHeight As Double
    ''' <summary>
    ''' Last accepted cover and spacing, used to detect a change and to roll back a refused one.
    ''' </summary>
    Private previousBottomCover As Double
    Private previousTendonSpacing As Double

    Private ScaledStraightTendonPointsLeft As New List(Of Windows.Point)
    Private ScaledHarpedTendonPointsLeft As New List(Of Windows.Point)
    Private ScaledDebondedTendonPointsLeft As New List(Of Windows.Point)
    Private ScaledHarpedTendonsDictionaryLeft As New Dictionary(Of Windows.Point, Windows.Point)
    Private ScaledStraightTendonPointsRight As New List(Of Windows.Point)
    Private ScaledHarpedTendonPointsRight As New List(Of Windows.Point)
    Private ScaledDebondedTendonPointsRight As New List(Of Windows.Point)
    Private ScaledHarpedTendonsDictionaryRight As New Dictionary(Of Windows.Point, Windows.Point)

    ''' <summary>
    ''' Placed tendons of the middle span in model units. The harped dictionary pairs each harped
    ''' position with the position stored alongside it in the pick data.
    ''' </summary>
    Private StraightTendonPoints As New List(Of Windows.Point)
    Private HarpedTendonPoints As New List(Of Windows.Point)
    Private DebondedTendonPoints As New List(Of Windows.Point)
    Private HarpedTendonsDictionary As New Dictionary(Of Windows.Point, Windows.Point)

    Private StraightTendonPointsLeft As New List(Of Windows.Point)
    Private HarpedTendonPointsLeft As New List(Of Windows.Point)
    Private DebondedTendonPointsLeft As New List(Of Windows.Point)
    Private HarpedTendonsDictionaryLeft As New Dictionary(Of Windows.Point, Windows.Point)

    Private StraightTendonPointsRight As New List(Of Windows.Point)
    Private HarpedTendonPointsRight As New List(Of Windows.Point)
    Private DebondedTendonPointsRight As New List(Of Windows.Point)
    Private HarpedTendonsDictionaryRight As New Dictionary(Of Windows.Point, Windows.Point)
    ''' <summary>
    ''' False until WindowActivated has found the canvases, drawn them and hooked the value
    ''' handlers. PickTendonMiddleSpan resets it to force a full redo.
    ''' </summary>
    Private windowInitialized As Boolean
    ''' <summary>
    ''' Activation command bound by the view; each read wraps WindowActivated in a new command
    ''' object.
    ''' </summary>
    Public ReadOnly Property WindowActivatedCommand() As WindowActivatedCommandDelegate
        Get
            Return New WindowActivatedCommandDelegate(AddressOf WindowActivated)
        End Get
    End Property

    ''' <summary>
    ''' CanExecute is always True, so activation drawing also runs while the model is locked.
    ''' </summary>
    Public Class WindowActivatedCommandDelegate
        Inherits DelegateCommand
        Sub New(ByVal action As Action)
            MyBase.New(action)
        End Sub
        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return True
        End Function
    End Class


    ''' <summary>
    ''' Handlers hooked to each distance value in WindowActivated. A change to a left value also
    ''' re-notifies the right text while symmetric, because that text then shows the left value.
    ''' </summary>
    Private Sub SetDebondedDistanceRelativeLeft(ByVal sender As Object, ByVal e As EventArgs)
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtDebondedDistanceRelativeLeft))
        If DebondingDataSymmetrical Then OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtDebondedDistanceRelativeRight))
    End Sub

    ''' <summary>
    ''' A change to a right value affects only the right text.
    ''' </summary>
    Private Sub SetDebondedDistanceRelativeRight(ByVal sender As Object, ByVal e As EventArgs)
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtDebondedDistanceRelativeRight))
    End Sub
    Private Sub SetDebondedDistanceAbsoluteLeft(ByVal sender As Object, ByVal e As EventArgs)
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtDebondedDistanceAbsoluteLeft))
        If DebondingDataSymmetrical Then OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtDebondedDistanceAbsoluteRight))
    End Sub

    Private Sub SetDebondedDistanceAbsoluteRight(ByVal sender As Object, ByVal e As EventArgs)
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtDebondedDistanceAbsoluteRight))
    End Sub

    ''' <summary>
    ''' Same pairing as the debonding handlers, for the harping distances.
    ''' </summary>
    Private Sub SetHarpedDistanceRelativeLeft(ByVal sender As Object, ByVal e As EventArgs)
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtHarpedDistanceRelativeLeft))
        If HarpingDataSymmetrical Then OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtHarpedDistanceRelativeRight))
    End Sub

    Private Sub SetHarpedDistanceRelativeRight(ByVal sender As Object, ByVal e As EventArgs)
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtHarpedDistanceRelativeRight))
    End Sub
    Private Sub SetHarpedDistanceAbsoluteLeft(ByVal sender As Object, ByVal e As EventArgs)
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtHarpedDistanceAbsoluteLeft))
        If HarpingDataSymmetrical Then OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtHarpedDistanceAbsoluteRight))
    End Sub

    Private Sub SetHarpedDistanceAbsoluteRight(ByVal sender As Object, ByVal e As EventArgs)
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of TendonLayoutDataViewModel, String)(Function(obj) obj.TxtHarpedDistanceAbsoluteRight))
    End Sub

    ''' <summary>
    ''' Runs when the cover value reports a change. When GetTendonGridPoints refuses, the previous
    ''' cover is put back so the field matches the unchanged grid. Otherwise the new value becomes
    ''' the accepted one.
    ''' </summary>
    Private Sub SetGridBottomCover(ByVal sender As Object, ByVal e As EventArgs)
        If Not GetTendonGridPoints() Then
            BottomCoverThickness.Value = previousBottomCover
            Exit Sub
        End If
        previousBottomCover = BottomCoverThickness.Value
    End Sub

    ''' <summary>
    ''' Same rollback pattern as SetGridBottomCover, applied to the spacing.
    ''' </summary>
    Private Sub SetGridTendonSpacing(ByVal sender As Object, ByVal e As EventArgs)
        If Not GetTendonGridPoints() Then
            TendonSpacing.Value = previousTendonSpacing
            Exit Sub
        End If
        previousTendonSpacing = TendonSpacing.Value
    End Sub
    ''' <summary>
    ''' Converts the tendon collections of all three regions to pixels for the one canvas given, and
    ''' rebuilds the three scaled harped dictionaries by pairing keys and values by index.
    ''' WindowActivated passes the main foreground canvas.
    ''' </summary>
    Private Sub ScaleTendonsOnForeground(ByVal foregroundCanvas As Canvas)
        ScaledHarpedTendonsDictionary.Clear()
        ScaledHarpedTendonsDictionaryLeft.Clear()
        ScaledHarpedTendonsDictionaryRight.Clear()

        ScaledStraightTendonPoints = ScalePointListOnCanvas(StraightTendonPoints, foregroundCanvas)
        ScaledDebondedTendonPoints = ScalePointListOnCanvas(DebondedTendonPoints, foregroundCanvas)
        Dim ScaledHarpedTendonKeys As List(Of Windows.Point), ScaledHarpedTendonValues As List(Of Windows.Point)
        ScaledHarpedTendonKeys = (From spair In HarpedTendonsDictionary.Keys).ToList
        ScaledHarpedTendonKeys = ScalePointListOnCanvas(ScaledHarpedTendonKeys, foregroundCanvas)
        ScaledHarpedTendonValues = (From spair In HarpedTendonsDictionary.Values).ToList
        ScaledHarpedTendonValues = ScalePointListOnCanvas(ScaledHarpedTendonValues, foregroundCanvas)

        For i = 0 To ScaledHarpedTendonKeys.Count - 1
            Call ScaledHarpedTendonsDictionary.Add(ScaledHarpedTendonKeys(i), ScaledHarpedTendonValues(i))
        Next

        ScaledStraightTendonPointsLeft = ScalePointListOnCanvas(StraightTendonPointsLeft, foregroundCanvas)
        ScaledDebondedTendonPointsLeft = ScalePointListOnCanvas(DebondedTendonPointsLeft, foregroundCanvas)
        Dim ScaledHarpedTendonKeysLeft As List(Of Windows.Point), ScaledHarpedTendonValuesLeft As List(Of Windows.Point)
        ScaledHarpedTendonKeysLeft = (From spair In HarpedTendonsDictionaryLeft.Keys).ToList
        ScaledHarpedTendonKeysLeft = ScalePointListOnCanvas(ScaledHarpedTendonKeysLeft, foregroundCanvas)
        ScaledHarpedTendonValuesLeft = (From spair In HarpedTendonsDictionaryLeft.Values).ToList
        ScaledHarpedTendonValuesLeft = ScalePointListOnCanvas(ScaledHarpedTendonValuesLeft, foregroundCanvas)

        For i = 0 To ScaledHarpedTendonKeysLeft.Count - 1
            Call ScaledHarpedTendonsDictionaryLeft.Add(ScaledHarpedTendonKeysLeft(i), ScaledHarpedTendonValuesLeft(i))
        Next

        ScaledStraightTendonPointsRight = ScalePointListOnCanvas(StraightTendonPointsRight, foregroundCanvas)
        ScaledDebondedTendonPointsRight = ScalePointListOnCanvas(DebondedTendonPointsRight, foregroundCanvas)
        Dim ScaledHarpedTendonKeysRight As List(Of Windows.Point), ScaledHarpedTendonValuesRight As List(Of Windows.Point)
        ScaledHarpedTendonKeysRight = (From spair In HarpedTendonsDictionaryRight.Keys).ToList
        ScaledHarpedTendonKeysRight = ScalePointListOnCanvas(ScaledHarpedTendonKeysRight, foregroundCanvas)
        ScaledHarpedTendonValuesRight = (From spair In HarpedTendonsDictionaryRight.Values).ToList
        ScaledHarpedTendonValuesRight = ScalePointListOnCanvas(ScaledHarpedTendonValuesRight, foregroundCanvas)

        For i = 0 To ScaledHarpedTendonKeysRight.Count - 1
            Call ScaledHarpedTendonsDictionaryRight.Add(ScaledHarpedTendonKeysRight(i), ScaledHarpedTendonValuesRight(i))
        Next

    End Sub

    ''' <summary>
    ''' Copies the working record into the view fields. m_TendonType values 1 to 4 select the
    ''' matching kind, and any other value leaves _TendonType as it was; the description is then
    ''' taken from whatever it holds.
    ''' </summary>
    Private Sub GetSavedData()
        Select Case _TendonLayoutData.m_TendonType
            Case 1
                _TendonType = eTendonType.Straight
            Case 2
                _TendonType = eTendonType.Harped
            Case 3
                _TendonType = eTendonType.Debonded
            Case 4
                _TendonType = eTendonType.HarpedAndDebonded
        End Select
        _SelectedTendonTypeName = cEnumTypeConverter.GetEnumDescription(_TendonType, False)
        If _TendonLayoutData.m_IsHarpingDistanceRelative Then
            _HarpingDistanceType = eDistanceType.Relative
        Else
            _HarpingDistanceType = eDistanceType.Absolute
        End If
        If _TendonLayoutData.m_IsDebondingDistanceRelative Then
            _DebondingDistanceType = eDistanceType.Relative
        Else
            _DebondingDistanceType = eDistanceType.Absolute
        End If
        ' The pair for the stored distance kind gets the record's values, and the other pair is
        ' zeroed. Each write is skipped for a value object that is still Nothing.
        If _HarpingDistanceType = eDistanceType.Relative Then
            If _HarpedDistanceRelativeLeft IsNot Nothing Then
                _HarpedDistanceRelativeLeft.Value = _TendonLayoutData.m_HarpingDistanceLeftEnd
            End If
            If _HarpedDistanceRelativeRight IsNot Nothing Then
                _HarpedDistanceRelativeRight.Value = _TendonLayoutData.m_HarpingDistanceRightEnd
            End If
            If _HarpedDistanceAbsoluteLeft IsNot Nothing Then
                _HarpedDistanceAbsoluteLeft.Value = 0.0
            End If

            If _HarpedDistanceAbsoluteRight IsNot Nothing Then
                _HarpedDistanceAbsoluteRight.Value = 0.0
            End If

        Else
            If _HarpedDistanceAbsoluteLeft IsNot Nothing Then
                _HarpedDistanceAbsoluteLeft.Value = _TendonLayoutData.m_HarpingDistanceLeftEnd
            End If
            If _HarpedDistanceAbsoluteRight IsNot Nothing Then
                _HarpedDistanceAbsoluteRight.Value = _TendonLayoutData.m_HarpingDistanceRightEnd
            End If
            If _HarpedDistanceRelativeLeft IsNot Nothing Then
                _HarpedDistanceRelativeLeft.Value = 0.0
            End If

            If _HarpedDistanceRelativeRight IsNot Nothing Then
                _HarpedDistanceRelativeRight.Value = 0.0
            End If
        End If
        If _DebondingDistanceType = eDistanceType.Relative Then
            If _DebondedDistanceRelativeLeft IsNot Nothing Then
                _DebondedDistanceRelativeLeft.Value = _TendonLayoutData.m_DebondingDistanceLeftEnd
            End If
            If _DebondedDistanceRelativeRight IsNot Nothing Then
                _DebondedDistanceRelativeRight.Value = _TendonLayoutData.m_DebondingDistanceRightEnd
            End If

            If _DebondedDistanceAbsoluteLeft IsNot Nothing Then
                _DebondedDistanceAbsoluteLeft.Value = 0.0
            End If

            If _DebondedDistanceAbsoluteRight IsNot Nothing Then
                _DebondedDistanceAbsoluteRight.Value = 0.0
            End If
        Else
            If _DebondedDistanceAbsoluteLeft IsNot Nothing Then
                _DebondedDistanceAbsoluteLeft.Value = _TendonLayoutData.m_DebondingDistanceLeftEnd
            End If
            If _DebondedDistanceAbsoluteRight IsNot Nothing Then
                _DebondedDistanceAbsoluteRight.Value = _TendonLayoutData.m_DebondingDistanceRightEnd
            End If
            If _DebondedDistanceRelativeLeft IsNot Nothing Then
                _DebondedDistanceRelativeLeft.Value = 0.0
            End If

            If _DebondedDistanceRelativeRight IsNot Nothing Then
                _DebondedDistanceRelativeRight.Value = 0.0
            End If
        End If
        If _BottomCoverThickness IsNot Nothing Then
            _BottomCoverThickness.Value = _TendonLayoutData.m_BottomCoverThickness
        End If

        If _TendonSpacing IsNot Nothing Then
            _TendonSpacing.Value = _TendonLayoutData.m_TendonSpacing
        End If


        ' Symmetry flags and the section name are set directly on the fields, without change
        ' notices.
        _HarpingDataSymmetrical = _TendonLayoutData.m_HarpingDataSymmetrical

        _DebondingDataSymmetrical = _TendonLayoutData.m_DebondingDataSymmetrical
        _SelectedTendonSectionName = _TendonLayoutData.m_TendonSectionName
    End Sub
    ''' <summary>
    ''' Appends the pick data's positions to the model-unit point lists of each region. Every pick
    ''' list is read from index 1 to Count − 1, so index 0 is skipped. With Count 1 the loop is
    ''' empty, so the guards of Count &gt; 0 and Count &gt; 1 act alike. A repeated harped position
    ''' would make Dictionary.Add throw.
    ''' </summary>
    Private Sub GetSavedTendonLayout()
        If _TendonPickData.StraightTendonLeftX.Count > 0 Then
            For i = 1 To _TendonPickData.StraightTendonLeftX.Count - 1
                StraightTendonPointsLeft.Add(New Windows.Point(_TendonPickData.StraightTendonLeftX(i), _TendonPickData.StraightTendonLeftY(i)))
            Next
        End If
        If _TendonPickData.DebondedTendonLeftX.Count > 0 Then
            For i = 1 To _TendonPickData.DebondedTendonLeftX.Count - 1
                DebondedTendonPointsLeft.Add(New Windows.Point(_TendonPickData.DebondedTendonLeftX(i), _TendonPickData.DebondedTendonLeftY(i)))
            Next
        End If
        If _TendonPickData.HarpedTendonLeftX.Count > 0 Then
            For i = 1 To _TendonPickData.HarpedTendonLeftX.Count - 1
                HarpedTendonsDictionaryLeft.Add(New Windows.Point(_TendonPickData.HarpedTendonLeftX(i), _TendonPickData.HarpedTendonLeftY(i)), New Windows.Point(_TendonPickData.HarpedCorrespondingStraightTendonLeftX(i), _TendonPickData.HarpedCorrespondingStraightTendonLeftY(i)))
            Next
        End If

        If _TendonPickData.StraightTendonRightX.Count > 0 Then
            For i = 1 To _TendonPickData.StraightTendonRightX.Count - 1
                StraightTendonPointsRight.Add(New Windows.Point(_TendonPickData.StraightTendonRightX(i), _TendonPickData.StraightTendonRightY(i)))
            Next
        End If
        If _TendonPickData.DebondedTendonRightX.Count > 1 Then
            For i = 1 To _TendonPickData.DebondedTendonRightX.Count - 1
                DebondedTendonPointsRight.Add(New Windows.Point(_TendonPickData.DebondedTendonRightX(i), _TendonPickData.DebondedTendonRightY(i)))
            Next
        End If
        If _TendonPickData.HarpedTendonRightX.Count > 0 Then
            For i = 1 To _TendonPickData.HarpedTendonRightX.Count - 1
                HarpedTendonsDictionaryRight.Add(New Windows.Point(_TendonPickData.HarpedTendonRightX(i), _TendonPickData.HarpedTendonRightY(i)), New Windows.Point(_TendonPickData.HarpedCorrespondingStraightTendonRightX(i), _TendonPickData.HarpedCorrespondingStraightTendonRightY(i)))
            Next
        End If

        If _TendonPickData.StraightTendonMiddleX.Count > 0 Then
            For i = 1 To _TendonPickData.StraightTendonMiddleX.Count - 1
                StraightTendonPoints.Add(New Windows.Point(_TendonPickData.StraightTendonMiddleX(i), _TendonPickData.StraightTendonMiddleY(i)))
            Next
        End If
        If _TendonPickData.DebondedTendonMiddleX.Count > 0 Then
            For i = 1 To _TendonPickData.DebondedTendonMiddleX.Count - 1
                DebondedTendonPoints.Add(New Windows.Point(_TendonPickData.DebondedTendonMiddleX(i), _TendonPickData.DebondedTendonMiddleY(i)))
            Next
        End If
        If _TendonPickData.HarpedTendonMiddleX.Count > 0 Then
            For i = 1 To _TendonPickData.HarpedTendonMiddleX.Count - 1
                HarpedTendonsDictionary.Add(New Windows.Point(_TendonPickData.HarpedTendonMiddleX(i), _TendonPickData.HarpedTendonMiddleY(i)), New Windows.Point(_TendonPickData.HarpedCorrespondingStraightTendonMiddleX(i), _TendonPickData.HarpedCorrespondingStraightTendonMiddleY(i)))
            Next
        End If


    End Sub

    ''' <summary>
    ''' Runs once per initialization. It looks up each canvas by name in the view, draws backgrounds
    ''' and foregrounds, and regenerates the grid without clearing when the section already holds a
    ''' saved layout. A new layout shows only the outline until the grid is generated. Each value
    ''' handler is removed before it is added, so a repeated run after PickTendonMiddleSpan does not
    ''' subscribe twice.
    ''' </summary>
    Private Sub WindowActivated()
        If Not windowInitialized Then
            If myBackgroundCanvas Is Nothing Then
                EnumVisualForCanvas(_View, "MyBackgroundCanvas", myBackgroundCanvas)
            End If
            ' Drawn before the grid is regenerated below; GenerateTendonGridPoint then redraws
            ' this canvas with the grid. The end canvases may still be Nothing at that point, so
            ' they are skipped there and drawn further down.
            DrawBackgroundNow(myBackgroundCanvas)

            If _OneFrameSection.m_TendonLayoutData(1).m_SavedTendonLayoutExist Then
                GenerateTendonGridPoint(False) 'Do not clear existing
            End If

            If myForegroundCanvas Is Nothing Then
                EnumVisualForCanvas(_View, "MyForegroundCanvas", myForegroundCanvas)
            End If
            ' All three regions are scaled against the main foreground canvas before any
            ' foreground is drawn.
            Call ScaleTendonsOnForeground(myForegroundCanvas)
            DrawForegroundNow(myForegroundCanvas, ScaledStraightTendonPoints, ScaledDebondedTendonPoints, ScaledHarpedTendonsDictionary)
            If myBackgroundCanvasLeftEnd Is Nothing Then
                EnumVisualForCanvas(_View, "MyBackgroundCanvasLeftEnd", myBackgroundCanvasLeftEnd)
            End If
            DrawBackgroundNow(myBackgroundCanvasLeftEnd)

            If myForegroundCanvasLeftEnd Is Nothing Then
                EnumVisualForCanvas(_View, "MyForegroundCanvasLeftEnd", myForegroundCanvasLeftEnd)
            End If
            DrawForegroundNow(myForegroundCanvasLeftEnd, ScaledStraightTendonPointsLeft, ScaledDebondedTendonPointsLeft, ScaledHarpedTendonsDictionaryLeft)

            If myBackgroundCanvasRightEnd Is Nothing Then
                EnumVisualForCanvas(_View, "MyBackgroundCanvasRightEnd", myBackgroundCanvasRightEnd)
            End If
            DrawBackgroundNow(myBackgroundCanvasRightEnd)

            If myForegroundCanvasRightEnd Is Nothing Then
                EnumVisualForCanvas(_View, "MyForegroundCanvasRightEnd", myForegroundCanvasRightEnd)
            End If
            DrawForegroundNow(myForegroundCanvasRightEnd, ScaledStraightTendonPointsRight, ScaledDebondedTendonPointsRight, ScaledHarpedTendonsDictionaryRight)


            If _DebondedDistanceRelativeLeft IsNot Nothing Then
                RemoveHandler _DebondedDistanceRelativeLeft.PropertyChanged, AddressOf SetDebondedDistanceRelativeLeft
                AddHandler _DebondedDistanceRelativeLeft.PropertyChanged, AddressOf SetDebondedDistanceRelativeLeft
            End If
            If _DebondedDistanceRelativeRight IsNot Nothing Then
                RemoveHandler _DebondedDistanceRelativeRight.PropertyChanged, AddressOf SetDebondedDistanceRelativeRight
                AddHandler _DebondedDistanceRelativeRight.PropertyChanged, AddressOf SetDebondedDistanceRelativeRight
            End If
            If _DebondedDistanceAbsoluteLeft IsNot Nothing Then
                RemoveHandler _DebondedDistanceAbsoluteLeft.PropertyChanged, AddressOf SetDebondedDistanceAbsoluteLeft
                AddHandler _DebondedDistanceAbsoluteLeft.PropertyChanged, AddressOf SetDebondedDistanceAbsoluteLeft
            End If
            If _DebondedDistanceAbsoluteRight IsNot Nothing Then
                RemoveHandler _DebondedDistanceAbsoluteRight.PropertyChanged, AddressOf SetDebondedDistanceAbsoluteRight
                AddHandler _DebondedDistanceAbsoluteRight.PropertyChanged, AddressOf SetDebondedDistanceAbsoluteRight
            End If
            If _HarpedDistanceRelativeLeft IsNot Nothing Then
                RemoveHandler _HarpedDistanceRelativeLeft.PropertyChanged, AddressOf SetHarpedDistanceRelativeLeft
                AddHandler _HarpedDistanceRelativeLeft.PropertyChanged, AddressOf SetHarpedDistanceRelativeLeft
            End If
            If _HarpedDistanceRelativeRight IsNot Nothing Then
                RemoveHandler _HarpedDistanceRelativeRight.PropertyChanged, AddressOf SetHarpedDistanceRelativeRight
                AddHandler _HarpedDistanceRelativeRight.PropertyChanged, AddressOf SetHarpedDistanceRelativeRight
            End If
            If _HarpedDistanceAbsoluteLeft IsNot Nothing Then
                RemoveHandler _HarpedDistanceAbsoluteLeft.PropertyChanged, AddressOf SetHarpedDistanceAbsoluteLeft
                AddHandler _HarpedDistanceAbsoluteLeft.PropertyChanged, AddressOf SetHarpedDistanceAbsoluteLeft
            End If
            If _HarpedDistanceAbsoluteRight IsNot Nothing Then
                RemoveHandler _HarpedDistanceAbsoluteRight.PropertyChanged, AddressOf SetHarpedDistanceAbsoluteRight
                AddHandler _HarpedDistanceAbsoluteRight.PropertyChanged, AddressOf SetHarpedDistanceAbsoluteRight
            End If
            If _BottomCoverThickness IsNot Nothing Then
                RemoveHandler _BottomCoverThickness.PropertyChanged, AddressOf SetGridBottomCover
                AddHandler _BottomCoverThickness.PropertyChanged, AddressOf SetGridBottomCover
            End If
            If _TendonSpacing IsNot Nothing Then
                RemoveHandler _TendonSpacing.PropertyChanged, AddressOf SetGridTendonSpacing
                AddHandler _TendonSpacing.PropertyChanged, AddressOf SetGridTendonSpacing
            End If
            windowInitialized = True
        End If

    End Sub
    ''' <summary>
    ''' Saves only when there is no view or the view validates. Invalid input leaves the dialog open
    ''' with nothing written to the section. On success the section is marked alive and the dialog
    ''' is flagged as not cancelled before it closes.
    ''' </summary>
    Protected Overrides Sub OK()
        If _View Is Nothing OrElse ValidateView(_View) Then
            Call SaveSharedData()
            _OneFrameSection.alive = True
            ViewCancelled = False
            If _View IsNot Nothing Then _View.Close()
        End If
    End Sub

    ''' <summary>
    ''' Description attribute tied to this view model through MyType. The enums below use it as
    ''' cDescription.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase
        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub
        Protected Overrides ReadOnly Property MyType() As Type
            Get
                Return GetType(TendonLayoutDataViewModel)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Display texts for the two distance kinds. The record stores the choice as a Boolean relative
    ''' flag, not as this number.
    ''' </summary>
    Public Enum eDistanceType As Integer
        <cDescription("Relative Distance")> Relative = 1
        <cDescription("Absolute Distance")> Absolute = 2
    End Enum

    ''' <summary>
    ''' The numbering 1 to 4 must stay fixed, because SaveSharedData stores the enum value in
    ''' m_TendonType and GetSavedData maps the same integers back.
    ''' </summary>
    Public Enum eTendonType As Integer
        <cDescription("Straight")> Straight = 1
        <cDescription("Harped")> Harped = 2
        <cDescription("Debonded")> Debonded = 3
        <cDescription("Harped and Debonded")> HarpedAndDebonded = 4
    End Enum
#End Region
End Class
End Namespace
