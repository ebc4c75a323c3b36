' Drives the dialog that chooses which kind of tendon load assignment to display for a load
' pattern, and in which coordinate system gravity multipliers are shown. Construction copies the
' Shared saved settings into instance fields, builds the view, subscribes to model-change events
' and runs the same refreshes as activating the form. Each refresh rereads the model through
' delegates: which assignment kinds exist for the chosen pattern, and which coordinate systems are
' alive. When a selection no longer fits, it falls back to an available load type or to the
' current display system. Apply writes the instance state back to the Shared fields first, then
' converts names to indexes and pushes them to SAP2000.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
''' <summary>
''' Selections live per instance in underscore fields, while the last applied ones live in Shared
''' fields, so a new dialog starts where the previous one left off.
''' </summary>
Public Class DisplayLoadAssignsTendonObjectsViewModel
    Inherits ViewModelBaseDisplayObjectLoadAssigns

#Region "ctor"
    
    ''' <summary>
    ''' Used when no view action is given; passes eViewAction.None and then runs the same setup as
    ''' the other constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New(ZENLELIX.Core.UI.eViewAction.None)
        DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Order matters here. The two translated labels must exist before UpdateCSysNameList, which
    ''' adds them as list entries and compares selections against them. The saved values must be
    ''' copied in before the refreshes read the selected pattern and coordinate system names.
    ''' </summary>
    Private Sub DoNewActions()
        _LocalText = GetTranslation("Tendon Local")
        _CurrentDisplaySystemText = GetTranslation("Current Display System")

        _LoadType = SavedLoadType
        _SelectedLoadPatternName = SavedSelectedLoadPatternName

        ' _SelectedCSysForGravityName is the implicit backing field of the auto-property
        ' SelectedCSysForGravityName, so this sets that property without raising a change notice.
        _SelectedCSysForGravityName = SavedSelectedCSysForGravityName

        _ShowCalculatedLoadingValues = SavedShowCalculatedLoadingValues

        CreateView(ViewEnum.DisplayLoadAssignsTendonObjects)
        'Create 1 new view of the properly type

        AddHandler Events.TendonLoadAssignsChanged, AddressOf LoadAssignsChanged

        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged

        ' Initial synchronization with the model, so the flags and the coordinate-system list are
        ' filled before the view is first activated.
        LoadPatternsChanged()
        CoordSystemsChanged()
        LoadAssignsChanged()
        ' View may be Nothing, in which case no Activated handler is attached; the FormActivated
        ' call below still refreshes state once.
        If View IsNot Nothing Then
            AddHandler View.Activated, AddressOf FormActivated
        End If
        FormActivated(Nothing, Nothing)
    End Sub

#End Region 'ctor

#Region "eLoadType Enum"

    ''' <summary>
    ''' Numbered from 1; the value is passed unchanged to DisplayLoadAssignsTendonObjects in Apply,
    ''' and each attribute supplies the member's display text.
    ''' </summary>
    Enum eLoadType
        <cDescription("Tendon Applied Load Data")> TendonAppliedLoadData = 1
        <cDescription("Tendon Calculated Load Data")> TendonCalculatedLoadData = 2
        <cDescription("Gravity Multipliers")> GravityMultipliers = 3
        <cDescription("Temperature Contours")> TemperatureContours = 4
        <cDescription("Temperature Values")> TemperatureValues = 5
        <cDescription("Deformation Loads")> DeformationLoads = 6
        <cDescription("Strain Loads")> StrainLoads = 7
    End Enum

    ''' <summary>
    ''' MyType reports this view model, tying the enum descriptions to this class rather than to the
    ''' base attribute type.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(DisplayLoadAssignsTendonObjectsViewModel)
            End Get
        End Property
    End Class

#End Region 'eLoadType Enum

#Region "Life Span Saved Data"
    ''' <summary>
    ''' Shared, so these values outlive any single dialog instance; they change only in
    ''' SaveSharedData. GravityMultipliers is the starting type until something is applied.
    ''' </summary>
    Private Shared SavedLoadType As eLoadType = eLoadType.GravityMultipliers
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedCSysForGravityName As String = ""
    Private Shared SavedShowCalculatedLoadingValues As Boolean = True

#End Region 'Life Span Saved Data

#Region "Model Units-Based Properties"

#End Region 'Model Units-Based Properties    

#Region "Other Saved Properties"

#Region "Live Only Properties"
#End Region 'Live Only Properties

#Region "Dynamic Rename Properties"
#End Region 'Dynamic Rename Properties

#End Region 'Other Saved Properties

#Region "Other Properties"
    Private _LoadType As eLoadType
    Private _TendonLoadAssignsExist As Boolean
    Private _GravityAssignsExist As Boolean
    Private _TemperatureAssignsExist As Boolean
    Private _DeformationAssignsExist As Boolean
    Private _StrainAssignsExist As Boolean
    Private _TendonObjectsExist As Boolean

    Private _LocalText As String
    Private _CSysNameList As New List(Of String)
    Private _CurrentDisplaySystemText As String
#End Region 'Other Properties

#Region "Arbitary Display Y Property"
#End Region 'Arbitary Display Y Property

#Region "Extra Non Saved Arbitary Properties"
#End Region 'Extra Non Saved Arbitary Properties

#Region "Shown Property Labels"

#End Region 'Shown Property Labels

#Region "Saved Properties"
    ''' <summary>
    ''' Also notifies GravityMultipliersSelected because that property is computed from _LoadType.
    ''' No check is made here that the chosen kind has assignments; LoadAssignsChanged corrects that
    ''' on the next refresh.
    ''' </summary>
    Public Property LoadType As eLoadType
        Get
            Return _LoadType
        End Get
        Set(ByVal value As eLoadType)
            _LoadType = value

            OnPropertyChanged(GetPropertyName(Function() Me.LoadType))
            OnPropertyChanged(GetPropertyName(Function() Me.GravityMultipliersSelected))
        End Set
    End Property

    Public ReadOnly Property TendonLoadAssignsExist As Boolean
        Get
            Return _TendonLoadAssignsExist
        End Get
    End Property

    Public ReadOnly Property GravityAssignsExist As Boolean
        Get
            Return _GravityAssignsExist
        End Get
    End Property

    Public ReadOnly Property TemperatureAssignsExist As Boolean
        Get
            Return _TemperatureAssignsExist
        End Get
    End Property

    Public ReadOnly Property DeformationAssignsExist As Boolean
        Get
            Return _DeformationAssignsExist
        End Get
    End Property

    Public ReadOnly Property StrainAssignsExist As Boolean
        Get
            Return _StrainAssignsExist
        End Get
    End Property

    ''' <summary>
    ''' True only when gravity multipliers are chosen and the current pattern has gravity
    ''' assignments; for example, TemperatureValues gives False even when gravity assigns exist.
    ''' </summary>
    Public ReadOnly Property GravityMultipliersSelected As Boolean
        Get
            If _LoadType = eLoadType.GravityMultipliers AndAlso _GravityAssignsExist = True Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns a fresh copy on every read, so editing the returned list cannot change
    ''' _CSysNameList, which only UpdateCSysNameList rebuilds.
    ''' </summary>
    Public ReadOnly Property CSysNameList As List(Of String)
        Get
            Dim i As Integer
            Dim retList As New List(Of String)
            For i = 0 To _CSysNameList.Count - 1
                retList.Add(_CSysNameList(i))
            Next i
            Return retList
        End Get
    End Property

    Public Property SelectedCSysForGravityName As String

    Public Property ShowCalculatedLoadingValues As Boolean
        Get
            Return _ShowCalculatedLoadingValues
        End Get
        Set(ByVal value As Boolean)
            _ShowCalculatedLoadingValues = value

            OnPropertyChanged(GetPropertyName(Function() Me.ShowCalculatedLoadingValues))
        End Set
    End Property
    Private _ShowCalculatedLoadingValues As Boolean

#End Region 'Saved Properties

#Region "Resource Getters"
    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "DisplayLoadAssignsTendonObjects"
        End Get
    End Property
    Public ReadOnly Property txtDisplayLoadAssignsTendonObjects As String
        Get
            Return GetTranslation("Display Load Assigns - Tendon Objects")
        End Get
    End Property

    Public ReadOnly Property txtAppliedLoadData As String
        Get
            Return GetTranslation("Applied Load Data")
        End Get
    End Property
    Public ReadOnly Property txtCalculatedLoadData As String
        Get
            Return GetTranslation("Calculated Load Data")
        End Get
    End Property
    Public ReadOnly Property txtGravityMultipliers As String
        Get
            Return GetTranslation("Gravity Multipliers")
        End Get
    End Property
    Public ReadOnly Property txtTemperatureContours As String
        Get
            Return GetTranslation("Temperature Contours")
        End Get
    End Property
    Public ReadOnly Property txtTemperatureValues As String
        Get
            Return GetTranslation("Temperature Values")
        End Get
    End Property
    Public ReadOnly Property txtDeformationLoad As String
        Get
            Return GetTranslation("Deformation Load")
        End Get
    End Property
    Public ReadOnly Property txtStrainLoads As String
        Get
            Return GetTranslation("Strain Loads")
        End Get
    End Property

    Public ReadOnly Property txtShowCalculatedLoadingValues As String
        Get
            Return GetTranslation("Show Calculated Loading Values")
        End Get
    End Property
    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.cmdHelpDisplaLoadAssTendonObj
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.cmdHelpDisplaLoadAssTendonObj
        End Get
    End Property
#End Region 'Resource Getters

#Region "Event Handlers"
    ''' <summary>
    ''' Runs on each activation of the view and once from the constructor. It rereads tendon object
    ''' existence, load patterns, coordinate systems and assignment flags before updating the Apply
    ''' and OK states.
    ''' </summary>
    Private Sub FormActivated(sender As Object, e As EventArgs)
        _ObjectsExist = GetTendonObjectsExist.Invoke()
        LoadPatternsChanged()
        CoordSystemsChanged()

        LoadAssignsChanged()
        UpdateApply()
        UpdateOK()
    End Sub

    ''' <summary>
    ''' Proceeds when there is no view or the view validates; otherwise nothing is saved or sent.
    ''' </summary>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        If _View Is Nothing OrElse ValidateView(_View) = True Then
            'Save data.
            SaveSharedData()

            'Push Shared data to SAP2000.
            Dim LoadPatIndex As Integer = GetIndex.Invoke("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)

            ' Only gravity multipliers use a coordinate system; for every other load type the name
            ' stays empty and the lookup below runs with an empty name.
            Dim CoordSystemForGravityName As String = ""


            Select Case SavedLoadType
                Case eLoadType.GravityMultipliers
                    CoordSystemForGravityName = SavedSelectedCSysForGravityName
            End Select


            ' The starting 1 is always replaced. The local label maps to -1, the current display
            ' label to -2, and any other name to the index GetIndex finds among
            ' SAPData.NumberCoordSystems systems; choosing the Tendon Local label sends -1.
            Dim CoordSystemForGravityIndex As Integer = 1

            If CoordSystemForGravityName = _LocalText Then
                CoordSystemForGravityIndex = -1
            ElseIf CoordSystemForGravityName = _CurrentDisplaySystemText Then
                CoordSystemForGravityIndex = -2
            Else
                CoordSystemForGravityIndex = GetIndex.Invoke("CoordSystem", SAPData.NumberCoordSystems, CoordSystemForGravityName)
            End If

            ' Sent as the constant 1 on every call.
            Dim ValsAreLocal As Integer = 1

            ' Only Saved values are sent; they equal the instance values because SaveSharedData
            ' ran just above.
            DisplayLoadAssignsTendonObjects.Invoke(SavedLoadType, LoadPatIndex, CoordSystemForGravityIndex,
                                               ValsAreLocal, SavedShowCalculatedLoadingValues)
        End If
    End Sub

    ''' <summary>
    ''' Apply depends on this running first, and the next constructed instance starts from these
    ''' values.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedLoadType = _LoadType
        SavedSelectedLoadPatternName = _SelectedLoadPatternName

        SavedSelectedCSysForGravityName = _SelectedCSysForGravityName

        SavedShowCalculatedLoadingValues = _ShowCalculatedLoadingValues
    End Sub

    ''' <summary>
    ''' Does nothing; none of the values held here carry units.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
    End Sub

    ''' <summary>
    ''' Resolves the selected pattern name to an index and fills five ByRef locals with which
    ''' assignment kinds exist for that pattern. If the chosen load type has no assignments,
    ''' ResetToDefaultAssignmentType picks another. Both tendon data types depend on the tendon
    ''' flag, and both temperature types on the temperature flag.
    ''' </summary>
    Protected Overrides Sub LoadAssignsChanged()
        Dim LoadPatIndex As Integer = GetIndex.Invoke("LoadPattern", SAPData.NumberLoadPatterns, _SelectedLoadPatternName)
        Dim TendonLoadAssignsExist As Boolean = False
        Dim GravityAssignsExist As Boolean = False
        Dim TemperatureAssignsExist As Boolean = False
        Dim DeformationAssignsExist As Boolean = False
        Dim StrainAssignsExist As Boolean = False
        GetTendonLoadAssignsExist.Invoke(LoadPatIndex, TendonLoadAssignsExist, GravityAssignsExist, TemperatureAssignsExist, DeformationAssignsExist, StrainAssignsExist)

        _TendonLoadAssignsExist = TendonLoadAssignsExist
        _GravityAssignsExist = GravityAssignsExist
        _TemperatureAssignsExist = TemperatureAssignsExist
        _DeformationAssignsExist = DeformationAssignsExist
        _StrainAssignsExist = StrainAssignsExist

        ' Example: LoadType is StrainLoads but the new pattern has only temperature assignments,
        ' so the StrainLoads branch fires and the reset picks TemperatureValues.
        If _LoadType = eLoadType.TendonAppliedLoadData AndAlso
           _TendonLoadAssignsExist = False Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TendonCalculatedLoadData AndAlso
               _TendonLoadAssignsExist = False Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.GravityMultipliers AndAlso
               _GravityAssignsExist = False Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureContours AndAlso
               _TemperatureAssignsExist = False Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureValues AndAlso
               _TemperatureAssignsExist = False Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.DeformationLoads AndAlso
               _DeformationAssignsExist = False Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.StrainLoads AndAlso
               _StrainAssignsExist = False Then
            ResetToDefaultAssignmentType()
        End If

        ' Raised after any reset so the view sees final values; GravityMultipliersSelected is
        ' included because it depends on both _LoadType and _GravityAssignsExist.
        OnPropertyChanged(GetPropertyName(Function() Me.TendonLoadAssignsExist))
        OnPropertyChanged(GetPropertyName(Function() Me.GravityAssignsExist))
        OnPropertyChanged(GetPropertyName(Function() Me.TemperatureAssignsExist))
        OnPropertyChanged(GetPropertyName(Function() Me.DeformationAssignsExist))
        OnPropertyChanged(GetPropertyName(Function() Me.StrainAssignsExist))
        OnPropertyChanged(GetPropertyName(Function() Me.GravityMultipliersSelected))
        UpdateApply()
        UpdateOK()

    End Sub

    ''' <summary>
    ''' True when at least one of the five assignment kinds exists for the current pattern; tendon
    ''' object existence is not considered.
    ''' </summary>
    Protected Overrides Function LoadExists() As Boolean
        If _TendonLoadAssignsExist Then
            Return True
        End If

        If _GravityAssignsExist Then
            Return True
        End If

        If _TemperatureAssignsExist Then
            Return True
        End If

        If _DeformationAssignsExist Then
            Return True
        End If

        If _StrainAssignsExist Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Passes the current selection so it survives the rebuild when that system is still listed.
    ''' </summary>
    Private Sub CoordSystemsChanged()
        UpdateCSysNameList(_SelectedCSysForGravityName)
    End Sub

    ''' <summary>
    ''' Rebuilds the list from a fresh model read. The two translated pseudo entries go in first,
    ''' then each alive system from the 1-based SAPData.CoordSystem array, and the whole list is
    ''' sorted. A non-empty desired name that is still listed stays selected; a removed or empty
    ''' name falls back to the current display system label.
    ''' </summary>
    Private Sub UpdateCSysNameList(Optional ByVal desiredSelectedNameForGravity As String = "")
        _CSysNameList.Clear()
        GetCoordSystems.Invoke(SAPData.NumberCoordSystems, SAPData.CoordSystem)
        _CSysNameList.Add(_LocalText)
        _CSysNameList.Add(_CurrentDisplaySystemText)

        For i = 1 To SAPData.NumberCoordSystems
            If SAPData.CoordSystem(i).alive = True Then
                _CSysNameList.Add(SAPData.CoordSystem(i).csname)
            End If
        Next i
        fFormBaseZero.SortListBoxLabels(_CSysNameList)
        'This module is a bit unique because its list of coord systems depends on a variable.

        If _CSysNameList.Count > 0 Then
            'Note: Compared to the use CurrentDisplayCoordSys form, all the checking is reversed because coord system
            '  is an output variable.
            If desiredSelectedNameForGravity <> "" AndAlso _CSysNameList.Contains(desiredSelectedNameForGravity) = True Then
                _SelectedCSysForGravityName = desiredSelectedNameForGravity
            Else
                _SelectedCSysForGravityName = _CurrentDisplaySystemText
            End If


        Else
            _SelectedCSysForGravityName = Nothing
        End If

        OnPropertyChanged(GetPropertyName(Function() Me.CSysNameList))
        OnPropertyChanged(GetPropertyName(Function() Me.SelectedCSysForGravityName))
    End Sub

    ''' <summary>
    ''' Checks flags in a fixed order and takes the first kind that exists; TendonCalculatedLoadData
    ''' and TemperatureContours are never chosen here. If no kind exists, _LoadType is left
    ''' unchanged, yet the notice is still raised.
    ''' </summary>
    Private Sub ResetToDefaultAssignmentType()
        'Try to select the first load that is available, starting from the top of the list.
        If _TendonLoadAssignsExist Then
            _LoadType = eLoadType.TendonAppliedLoadData
        ElseIf _GravityAssignsExist Then
            _LoadType = eLoadType.GravityMultipliers
        ElseIf _TemperatureAssignsExist Then
            _LoadType = eLoadType.TemperatureValues
        ElseIf _DeformationAssignsExist Then
            _LoadType = eLoadType.DeformationLoads
        ElseIf _StrainAssignsExist Then
            _LoadType = eLoadType.StrainLoads
        End If

        OnPropertyChanged(GetPropertyName(Function() Me.LoadType))

    End Sub

    ''' <summary>
    ''' Detaches the three model events that DoNewActions attached, after the base class removes its
    ''' own.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()

        RemoveHandler Events.TendonLoadAssignsChanged, AddressOf LoadAssignsChanged

        RemoveHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        RemoveHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
    End Sub
#End Region 'Event Handlers

End Class
End Namespace
