' Backs the dialog that picks which load assignments on solid objects to display: a load type,
' load pattern, coordinate system and, for some types, a surface-pressure face or strain
' component. Construction restores the last applied choices from shared fields, builds the view,
' subscribes to model change events and fills every list. Each refresh asks the callback layer
' which assignment categories exist for the selected load pattern, falls back to an available load
' type, and rebuilds the face and strain lists. Apply copies the current choices into the shared
' fields, then sends them as an enum value and indexes to
' CallBackDefinitions.DisplayLoadAssignsSolidElements. Every change raises PropertyChanged so
' bound controls re-read the state.
Imports System.ComponentModel
Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI

Namespace SAP2000UI
''' <summary>
''' Reads and writes members of ViewModelBaseDisplayElementLoadAssigns directly, such as
''' _SelectedLoadPatternName, _ObjectsExist and _View, and calls its UpdateApply and UpdateOK.
''' </summary>
Public Class DisplayLoadAssignsSolidElementsViewModel
    Inherits ViewModelBaseDisplayElementLoadAssigns

    ''' <summary>
    ''' Descriptions are looked up through cEnumTypeConverter. ResetToDefaultAssignmentType only
    ''' ever picks GravityMultipliers or a Values or StrainLoads member, so a contour member stays
    ''' selected only when it was restored or set and its category has assignments.
    ''' </summary>
    Public Enum eLoadType
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("Gravity Multipliers")> GravityMultipliers = 1
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("Surface Pressure Contours")> SurfacePressureContours = 2
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("Surface Pressure Values")> SurfacePressureValues = 3
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("Pore Pressure Contours")> PorePressureContours = 4
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("Pore Pressure Values")> PorePressureValues = 5
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("Temperature Contours")> TemperatureContours = 6
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("Temperature Values")> TemperatureValues = 7
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("Strain Loads")> StrainLoads = 8
    End Enum

    ''' <summary>
    ''' Apply turns the selected description back into the member's integer, so "Strain12" becomes
    ''' 4. Descriptions must therefore stay unique and match the names placed in the strain list.
    ''' </summary>
    Public Enum eSolidStrainComponent
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("Strain11")> Strain11 = 1
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("Strain22")> Strain22 = 2
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("Strain33")> Strain33 = 3
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("Strain12")> Strain12 = 4
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("Strain13")> Strain13 = 5
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("Strain23")> Strain23 = 6
    End Enum

    ''' <summary>
    ''' Descriptions are the bare face numbers so that the strings built with CStr in
    ''' UpdateSurfacePressureFaceNameList match them. Face 3 arrives as integer 3, is listed as "3",
    ''' and Apply maps "3" back to 3.
    ''' </summary>
    Public Enum eSolidSurfacePressureValueFace
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("1")> Face1 = 1
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("2")> Face2 = 2
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("3")> Face3 = 3
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("4")> Face4 = 4
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("5")> Face5 = 5
        <DisplayLoadAssignsSolidElementsViewModel.cDescriptionAttribute("6")> Face6 = 6
    End Enum

#Region " class cDescriptionAttribute "
    '=========================================================================
    ' class cDescriptionAttribute
    '=========================================================================

    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        ''' <summary>
        ''' Returns the outer view model type to cDescriptionAttributeBase for every attribute
        ''' applied in this class.
        ''' </summary>
        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(DisplayLoadAssignsSolidElementsViewModel)
            End Get
        End Property
    End Class

#End Region

    ''' <summary>
    ''' Current load type choice. LoadAssignsChanged and ResetToDefaultAssignmentType write it
    ''' directly, bypassing the setter, so those paths raise their own notifications.
    ''' </summary>
    Private _LoadType As eLoadType

    ''' <summary>
    ''' Backing lists hold the live entries; the public list properties hand out copies of them.
    ''' </summary>
    Private _CSysNameList As New List(Of String)
    Private _SelectedCSysName As String

    Private _SurfacePressureValueFaceNameList As New List(Of String)
    Private _SelectedSurfacePressureValueFaceName As String

    Private _StrainComponentNameList As New List(Of String)
    Private _SelectedStrainComponentName As String

    ''' <summary>
    ''' Shared fields keep the last applied choices for the whole process, so a new dialog opens
    ''' showing what was displayed last. Only SaveSharedData writes them after initialization.
    ''' </summary>
    Private Shared SavedLoadType As eLoadType = eLoadType.GravityMultipliers
    Private Shared SavedSelectedLoadPatternName As String = ""

    Private Shared SavedSelectedCSysName As String = ""
    ''' <summary>
    ''' Defaults equal the description of the first member: "1" for faces and "Strain11" for
    ''' strains.
    ''' </summary>
    Private Shared SavedSelectedSurfacePressureValueFaceName As String = _
        cEnumTypeConverter.GetEnumDescription(eSolidSurfacePressureValueFace.Face1, False)
    Private Shared SavedSelectedStrainComponentName As String = _
        cEnumTypeConverter.GetEnumDescription(eSolidStrainComponent.Strain11, False)

    '===============================================================================
    Private Sub DoNewActions()
        ' The translated labels must be set before the refreshes below, because UpdateCSysNameList
        ' lists them as entries and Apply compares against them to send -1 or -2.
        _LocalText = GetTranslation("Solid Local")
        _CurrentDisplaySystemText = GetTranslation("Current Display System")

        _LoadType = SavedLoadType

        ' The load pattern must be restored before the refresh calls, since LoadAssignsChanged and
        ' both list updates look up its index by this name.
        _SelectedLoadPatternName = SavedSelectedLoadPatternName

        _SelectedCSysName = SavedSelectedCSysName

        ' This prefill is replaced once LoadAssignsChanged calls
        ' UpdateSurfacePressureFaceNameList, which clears the list and rebuilds it from the faces
        ' the callback reports.
        _SurfacePressureValueFaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidSurfacePressureValueFace.Face1, False))
        _SurfacePressureValueFaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidSurfacePressureValueFace.Face2, False))
        _SurfacePressureValueFaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidSurfacePressureValueFace.Face3, False))
        _SurfacePressureValueFaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidSurfacePressureValueFace.Face4, False))
        _SurfacePressureValueFaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidSurfacePressureValueFace.Face5, False))
        _SurfacePressureValueFaceNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidSurfacePressureValueFace.Face6, False))
        _SelectedSurfacePressureValueFaceName = SavedSelectedSurfacePressureValueFaceName

        _SelectedStrainComponentName = SavedSelectedStrainComponentName

        ' The view is created before the handlers and refreshes so that View exists for the
        ' Activated subscription and bound controls receive the property changes raised below.
        Me.CreateView(ViewEnum.DisplayLoadAssignsSolidElements, Nothing)

        ' These four subscriptions are detached in RemoveEventHandlers with the same method
        ' addresses, so any handler added here needs a matching RemoveHandler there.
        AddHandler Events.SolidLoadAssignsChanged, AddressOf Me.LoadAssignsChanged
        AddHandler Events.LoadPatternsChanged, AddressOf Me.LoadPatternsChanged
        AddHandler Events.CoordSystemsChanged, AddressOf Me.CoordSystemsChanged
        AddHandler Events.AnalysisModelReadyChanged, AddressOf Me.AnalysisModelReadyFlagWasChanged

        'This is needed so that all list are filled with data and populated in the view.
        LoadPatternsChanged()
        CoordSystemsChanged()
        LoadAssignsChanged()

        'Receive notification when the Form is activated by the user so that list can be refreshed. When selecting load pattern the Event will not be sent!
        If Not (View Is Nothing) Then
            AddHandler View.Activated, AddressOf Me.FormActivated
        End If

        ' Runs the activation refresh once during construction with no sender. This sets
        ' _ObjectsExist and evaluates Apply and OK before any user action.
        Call FormActivated(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The parameterless form passes eViewAction.Unknown. Both constructors share DoNewActions.
    ''' </summary>
    Public Sub New()
        MyBase.New(eViewAction.Unknown)
        Call DoNewActions()
    End Sub

    Public Sub New(ByVal viewAction As eViewAction)
        MyBase.New(viewAction)
        Call DoNewActions()
    End Sub

    Public Property LoadType() As eLoadType
        Get
            Return _LoadType
        End Get
        Set(ByVal value As eLoadType)
            ' The three derived *Selected flags are also notified because each depends on
            ' _LoadType; without this, bindings to them would keep a stale value.
            _LoadType = value

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, eLoadType)(Function(obj) obj.LoadType))

            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, Boolean)(Function(obj) obj.GravityMultipliersSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, Boolean)(Function(obj) obj.SurfacePressureValuesSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, Boolean)(Function(obj) obj.StrainLoadsSelected))
        End Set
    End Property
    ''' <summary>
    ''' Existence flags are filled by LoadAssignsChanged for the current load pattern and are
    ''' read-only to the view. They decide which load types are valid and what
    ''' ResetToDefaultAssignmentType falls back to.
    ''' </summary>
    Private _GravityAssignsExist As Boolean
    Public ReadOnly Property GravityAssignsExist As Boolean
        Get
            Return _GravityAssignsExist
        End Get
    End Property
    Private _SurfacePressureAssignsExist As Boolean
    Public ReadOnly Property SurfacePressureAssignsExist As Boolean
        Get
            Return _SurfacePressureAssignsExist
        End Get
    End Property
    Private _PorePressureAssignsExist As Boolean
    Public ReadOnly Property PorePressureAssignsExist As Boolean
        Get
            Return _PorePressureAssignsExist
        End Get
    End Property
    Private _TemperatureAssignsExist As Boolean
    Public ReadOnly Property TemperatureAssignsExist As Boolean
        Get
            Return _TemperatureAssignsExist
        End Get
    End Property
    Private _StrainAssignsExist As Boolean
    Public ReadOnly Property StrainAssignsExist As Boolean
        Get
            Return _StrainAssignsExist
        End Get
    End Property

    Private _SolidObjectsExist As Boolean

    ''' <summary>
    ''' Each of these three flags is true only when its type is chosen and its category has
    ''' assignments. A remembered choice with nothing to show reads false.
    ''' </summary>
    Public ReadOnly Property GravityMultipliersSelected() As Boolean
        Get
            Return _LoadType = eLoadType.GravityMultipliers AndAlso _GravityAssignsExist
        End Get
    End Property
    Public ReadOnly Property SurfacePressureValuesSelected() As Boolean
        Get
            Return _LoadType = eLoadType.SurfacePressureValues AndAlso _SurfacePressureAssignsExist
        End Get
    End Property

    Public ReadOnly Property StrainLoadsSelected() As Boolean
        Get
            Return _LoadType = eLoadType.StrainLoads AndAlso _StrainAssignsExist
        End Get
    End Property
    ''' <summary>
    ''' A fresh copy is returned on every read so callers cannot alter the internal list. After
    ''' UpdateCSysNameList raises the change, the view reads a new instance.
    ''' </summary>
    Public ReadOnly Property CSysNameList As List(Of String)
        Get
            Dim tList As New List(Of String)

            For i As Integer = 0 To _CSysNameList.Count - 1
                Call tList.Add(_CSysNameList(i))
            Next i

            Return tList
        End Get
    End Property
    ''' <summary>
    ''' The setter only stores the value and raises nothing. Apply picks it up later through
    ''' SaveSharedData.
    ''' </summary>
    Public Property SelectedCSysName() As String
        Get
            Return _SelectedCSysName
        End Get
        Set(ByVal value As String)
            _SelectedCSysName = value
        End Set
    End Property

    ''' <summary>
    ''' Entries are face numbers as strings, for example "2", and are copied on every read like the
    ''' other list properties.
    ''' </summary>
    Public ReadOnly Property SurfacePressureValueFaceNameList As List(Of String)
        Get
            Dim tList As New List(Of String)
            For i As Integer = 0 To _SurfacePressureValueFaceNameList.Count - 1
                Call tList.Add(_SurfacePressureValueFaceNameList(i))
            Next i

            Return tList
        End Get
    End Property
    ''' <summary>
    ''' Stored without notification. Apply maps it back to a face integer through the enum
    ''' descriptions.
    ''' </summary>
    Public Property SelectedSurfacePressureValueFaceName() As String
        Get
            Return _SelectedSurfacePressureValueFaceName
        End Get
        Set(ByVal value As String)
            _SelectedSurfacePressureValueFaceName = value
        End Set
    End Property

    ''' <summary>
    ''' Holds only descriptions of strain components present in the selected pattern, in the fixed
    ''' order Strain11 to Strain23.
    ''' </summary>
    Public ReadOnly Property StrainComponentNameList As List(Of String)
        Get
            Dim tList As New List(Of String)
            For i As Integer = 0 To _StrainComponentNameList.Count - 1
                Call tList.Add(_StrainComponentNameList(i))
            Next i

            Return tList
        End Get
    End Property
    Public Property SelectedStrainComponentName() As String
        Get
            Return _SelectedStrainComponentName
        End Get
        Set(ByVal value As String)
            _SelectedStrainComponentName = value
        End Set
    End Property

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "DisplayLoadAssignsSolidObjects"
        End Get
    End Property


    ''' <summary>
    ''' Caption properties for the view. Each calls GetTranslation on every read and raises no
    ''' change notification.
    ''' </summary>
    Public ReadOnly Property txtDisplayLoadAssignsSolidObjects As String
        Get
            Return GetTranslation("Display Load Assigns - Solid Objects")
        End Get
    End Property

    Public ReadOnly Property txtGravityMultipliers As String
        Get
            Return GetTranslation("Gravity Multipliers")
        End Get
    End Property

    Public ReadOnly Property txtSurfacePressureContours As String
        Get
            Return GetTranslation("Surface Pressure Contours")
        End Get
    End Property

    Public ReadOnly Property txtSurfacePressureValues As String
        Get
            Return GetTranslation("Surface Pressure Values")
        End Get
    End Property

    Public ReadOnly Property txtFace As String
        Get
            Return GetTranslation("Face")
        End Get
    End Property

    Public ReadOnly Property txtPorePressureContours As String
        Get
            Return GetTranslation("Pore Pressure Contours")
        End Get
    End Property

    Public ReadOnly Property txtPorePressureValues As String
        Get
            Return GetTranslation("Pore Pressure Values")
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

    Public ReadOnly Property txtStrainLoad As String
        Get
            Return GetTranslation("Strain Load")
        End Get
    End Property

    Public ReadOnly Property txtComponent As String
        Get
            Return GetTranslation("Component")
        End Get
    End Property

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.DisplayLoadAssignsSolidObjects
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.DisplayLoadAssignsSolidObjectsBridge
        End Get
    End Property

    Private _LocalText As String
    Private _CurrentDisplaySystemText As String

    '=======================================================================================
    Private Sub FormActivated(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Object existence is stored in the base field before the refreshes. The Apply and OK
        ' updates at the end then run after every list and flag is current.
        Dim tObjects_Exist As Boolean = CallBackDefinitions.GetSolidObjectsExist()
        _ObjectsExist = tObjects_Exist

        'Update lists
        Call LoadPatternsChanged()
        Call CoordSystemsChanged()
        Call LoadAssignsChanged()

        ' LoadAssignsChanged already updates both buttons. Repeating it here keeps them in step
        ' with the new _ObjectsExist value.
        Call UpdateApply()
        Call UpdateOK()
    End Sub

    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)
        ' With no view, validation is skipped; with a view, ValidateView must pass.
        ' OKToDisplayElementModelItem(False) is a second gate that can stop the display.
        If _View Is Nothing OrElse ValidateView(_View) = True Then
            If Not OKToDisplayElementModelItem(False) Then Exit Sub

            ' Saving must come first. The load type, pattern and coordinate system sent below are
            ' read from the shared Saved* fields, so skipping this would display the previous
            ' choice.
            Call SaveSharedData()

            Dim tLoadPatternIndex As Integer
            ' Resolves the saved load pattern name to its index among SAPData.NumberLoadPatternEs
            ' patterns.
            tLoadPatternIndex = CallBackDefinitions.GetIndex("LoadPatternE", SAPData.NumberLoadPatternEs, SavedSelectedLoadPatternName)

            ' The translated Local label becomes -1 and the Current Display System label becomes
            ' -2. Any other name is looked up among the defined systems, so the initial 1 is
            ' overwritten on every branch.
            Dim tCoordSysIndex As Integer = 1
            If SavedSelectedCSysName = _LocalText Then
                tCoordSysIndex = -1
            ElseIf SavedSelectedCSysName = _CurrentDisplaySystemText Then
                tCoordSysIndex = -2
            Else
                tCoordSysIndex = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, SavedSelectedCSysName)
            End If

            ' Face and strain default to 1 when the selection is Nothing, which happens when the
            ' pattern has no such assignments and the list is empty. Otherwise the description is
            ' mapped back, for example "Strain13" to 5.
            Dim tSurfacePressureValueFaceIndex As Integer = 1
            If SelectedSurfacePressureValueFaceName IsNot Nothing Then
                tSurfacePressureValueFaceIndex = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eSolidSurfacePressureValueFace), SelectedSurfacePressureValueFaceName, False)
            End If

            Dim tStrainComponent As Integer = 1
            If SelectedStrainComponentName IsNot Nothing Then
                tStrainComponent = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eSolidStrainComponent), SelectedStrainComponentName, False)
            End If

            ' The load type goes as the saved enum value, alongside the four integer indexes.
            Call CallBackDefinitions.DisplayLoadAssignsSolidElements(SavedLoadType, tLoadPatternIndex, tCoordSysIndex, tSurfacePressureValueFaceIndex, tStrainComponent)
        End If
    End Sub

    Protected Overrides Sub SaveSharedData()
        ' Copies the instance choices into the shared fields. Apply and the next dialog instance
        ' then see the values current at this moment.
        SavedLoadType = _LoadType

        SavedSelectedLoadPatternName = _SelectedLoadPatternName

        SavedSelectedCSysName = _SelectedCSysName

        SavedSelectedSurfacePressureValueFaceName = _SelectedSurfacePressureValueFaceName

        SavedSelectedStrainComponentName = _SelectedStrainComponentName
    End Sub

    '=======================================================================================
    Protected Overrides Sub UnitsWereChanged()
    End Sub

    '=======================================================================================

    Protected Overrides Sub LoadAssignsChanged()
        ' Looks up the selected pattern's index, then asks the callback layer for one existence
        ' flag per assignment category in that pattern.
        Dim tSelectedLoadPatternIndex As Integer
        tSelectedLoadPatternIndex = CallBackDefinitions.GetIndex("LoadPatternE", SAPData.NumberLoadPatternEs, _SelectedLoadPatternName)

        Dim tGravityAssignsExist As Boolean = False
        Dim tSurfacePressureAssignsExist As Boolean = False
        Dim tPorePressureAssignsExist As Boolean = False
        Dim tTemperatureAssignsExist As Boolean = False
        Dim tStrainAssignsExist As Boolean = False
        ' The locals start False, so any flag the callback does not set reads as absent.
        Call CallBackDefinitions.GetSolidElementLoadAssignsExist(tSelectedLoadPatternIndex, tGravityAssignsExist, tSurfacePressureAssignsExist, tPorePressureAssignsExist, tTemperatureAssignsExist, tStrainAssignsExist)
        _GravityAssignsExist = tGravityAssignsExist
        _SurfacePressureAssignsExist = tSurfacePressureAssignsExist
        _PorePressureAssignsExist = tPorePressureAssignsExist
        _TemperatureAssignsExist = tTemperatureAssignsExist
        _StrainAssignsExist = tStrainAssignsExist


        'Update Assignment Type if needed
        If _LoadType = eLoadType.GravityMultipliers AndAlso _GravityAssignsExist = False Then 'Assignment Type not available so set to first available type.
            ' Contour and value variants share one flag. For example, TemperatureContours with no
            ' temperature assignments but gravity present becomes GravityMultipliers.
            Call ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.SurfacePressureContours AndAlso _SurfacePressureAssignsExist = False Then 'Assignment Type not available so set to first available type.
            Call ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.SurfacePressureValues AndAlso _SurfacePressureAssignsExist = False Then 'Assignment Type not available so set to first available type.
            Call ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.PorePressureContours AndAlso _PorePressureAssignsExist = False Then 'Assignment Type not available so set to first available type.
            Call ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.PorePressureValues AndAlso _PorePressureAssignsExist = False Then 'Assignment Type not available so set to first available type.
            Call ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureContours AndAlso _TemperatureAssignsExist = False Then 'Assignment Type not available so set to first available type.
            Call ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureValues AndAlso _TemperatureAssignsExist = False Then 'Assignment Type not available so set to first available type.
            Call ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.StrainLoads AndAlso _StrainAssignsExist = False Then 'Assignment Type not available so set to first available type.
            Call ResetToDefaultAssignmentType()
        End If


        ' Lists are rebuilt after the load type check. The current selection is passed so it
        ' survives when still listed; otherwise the first entry is taken, or Nothing when the list
        ' is empty.
        Call UpdateStrainComponentNameList(_SelectedStrainComponentName) 'Udpate Strain Component list box
        Call UpdateSurfacePressureFaceNameList(_SelectedSurfacePressureValueFaceName) 'Udpate Surface Pressure Face Name list box

        'Set which radio button should be initially selected.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, Boolean)(Function(obj) obj.GravityAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, Boolean)(Function(obj) obj.SurfacePressureAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, Boolean)(Function(obj) obj.PorePressureAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, Boolean)(Function(obj) obj.TemperatureAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, Boolean)(Function(obj) obj.StrainAssignsExist))

        ' These flags need notifying here because the existence fields, and possibly _LoadType,
        ' changed without going through the LoadType setter.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, Boolean)(Function(obj) obj.GravityMultipliersSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, Boolean)(Function(obj) obj.SurfacePressureValuesSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, Boolean)(Function(obj) obj.StrainLoadsSelected))

        ' Button states are refreshed last, after every flag and list is final.
        Call UpdateApply()
        Call UpdateOK()
    End Sub

    ''' <summary>
    ''' Returns True when any of the five categories has assignments in the selected pattern, and
    ''' False when all flags are False.
    ''' </summary>
    Protected Overrides Function LoadExists() As Boolean
        If _GravityAssignsExist = True Then
            Return True
        ElseIf _SurfacePressureAssignsExist = True Then
            Return True
        ElseIf _PorePressureAssignsExist = True Then
            Return True
        ElseIf _TemperatureAssignsExist = True Then
            Return True
        ElseIf _StrainAssignsExist = True Then
            Return True
        End If

        Return False
    End Function

    Private Sub CoordSystemsChanged()
        ' Passes the current selection so a rebuild keeps it while that system still exists.
        Call UpdateCSysNameList(_SelectedCSysName)
    End Sub
    Private Sub UpdateCSysNameList(Optional desiredSelectedName As String = "")
        _CSysNameList.Clear()

        ' Refreshes the SAPData coordinate-system count and array before reading them. Entries are
        ' read from index 1 up to the count, and only those marked alive are listed.
        Call CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)

        ' The two translated labels are added before SortListBoxLabels runs, so their position
        ' depends on that routine like every other entry.
        Call _CSysNameList.Add(_LocalText)
        Call _CSysNameList.Add(_CurrentDisplaySystemText)

        Dim tNumberCSys As Integer = SAPData.NumberCoordSystems
        For i As Integer = 1 To tNumberCSys
            If SAPData.CoordSystem(i).alive Then
                Call _CSysNameList.Add(SAPData.CoordSystem(i).csname)
            End If
        Next i

        fFormBaseZero.SortListBoxLabels(_CSysNameList)

        ' Keeps the desired name if it is still listed. Otherwise it falls back to Current Display
        ' System, which Apply sends as -2.
        If _CSysNameList.Count > 0 Then
            If desiredSelectedName <> "" AndAlso _CSysNameList.Contains(desiredSelectedName) Then
                _SelectedCSysName = desiredSelectedName
            Else
                _SelectedCSysName = _CurrentDisplaySystemText
            End If
        Else
            _SelectedCSysName = Nothing
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, String)(Function(obj) obj.SelectedCSysName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, List(Of String))(Function(obj) obj.CSysNameList))
    End Sub

    '==================================================================================================
    Private Sub UpdateStrainComponentNameList(Optional desiredSelectedName As String = "") 'Update Strain Component name list
        _StrainComponentNameList.Clear()

        ' The callback returns members of
        ' DisplayLoadAssignsSolidObjectsViewModel.eSolidStrainComponent. Each is tested by name
        ' and listed with this class's matching description.
        Dim tIndexP As Integer = CallBackDefinitions.GetIndex("LoadPatternE", SAPData.NumberLoadPatternEs, _SelectedLoadPatternName)
        Dim tStrainComponents As List(Of DisplayLoadAssignsSolidObjectsViewModel.eSolidStrainComponent) = Nothing
        Call CallBackDefinitions.GetSolidStrainComponents(tIndexP, tStrainComponents)

        ' The fixed test order keeps the list in component order whatever order the callback
        ' returns, and adds each component at most once.
        If tStrainComponents.Contains(DisplayLoadAssignsSolidObjectsViewModel.eSolidStrainComponent.Strain11) Then
            Call _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidStrainComponent.Strain11, False))
        End If
        If tStrainComponents.Contains(DisplayLoadAssignsSolidObjectsViewModel.eSolidStrainComponent.Strain22) Then
            Call _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidStrainComponent.Strain22, False))
        End If
        If tStrainComponents.Contains(DisplayLoadAssignsSolidObjectsViewModel.eSolidStrainComponent.Strain33) Then
            Call _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidStrainComponent.Strain33, False))
        End If
        If tStrainComponents.Contains(DisplayLoadAssignsSolidObjectsViewModel.eSolidStrainComponent.Strain12) Then
            Call _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidStrainComponent.Strain12, False))
        End If
        If tStrainComponents.Contains(DisplayLoadAssignsSolidObjectsViewModel.eSolidStrainComponent.Strain13) Then
            Call _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidStrainComponent.Strain13, False))
        End If
        If tStrainComponents.Contains(DisplayLoadAssignsSolidObjectsViewModel.eSolidStrainComponent.Strain23) Then
            Call _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eSolidStrainComponent.Strain23, False))
        End If

        ' For example, if only Strain22 and Strain12 exist and the prior selection was "Strain11",
        ' the list becomes Strain22, Strain12 and "Strain22" is selected.
        If _StrainComponentNameList.Count > 0 Then
            If desiredSelectedName <> "" AndAlso _StrainComponentNameList.Contains(desiredSelectedName) Then
                _SelectedStrainComponentName = desiredSelectedName
            Else
                _SelectedStrainComponentName = _StrainComponentNameList(0)
            End If
        Else
            _SelectedStrainComponentName = Nothing
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, String)(Function(obj) obj.SelectedStrainComponentName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, List(Of String))(Function(obj) obj.StrainComponentNameList))
    End Sub

    Private Sub UpdateSurfacePressureFaceNameList(Optional desiredSelectedName As String = "") 'Update Surface Pressure Face Name list
        _SurfacePressureValueFaceNameList.Clear()

        ' Face numbers for the selected pattern come from the callback and are listed as strings
        ' in the order returned.
        Dim tIndexP As Integer = CallBackDefinitions.GetIndex("LoadPatternE", SAPData.NumberLoadPatternEs, _SelectedLoadPatternName)
        Dim tSurfacePressureFace As List(Of Integer) = Nothing
        Call CallBackDefinitions.GetSolidSurfacePressureFaces(tIndexP, tSurfacePressureFace)

        For i As Integer = 0 To tSurfacePressureFace.Count - 1
            Call _SurfacePressureValueFaceNameList.Add(CStr(tSurfacePressureFace(i)))
        Next i

        ' An empty list leaves the selection Nothing, which Apply turns into face 1.
        If _SurfacePressureValueFaceNameList.Count > 0 Then
            If desiredSelectedName <> "" AndAlso _SurfacePressureValueFaceNameList.Contains(desiredSelectedName) Then
                _SelectedSurfacePressureValueFaceName = desiredSelectedName
            Else
                _SelectedSurfacePressureValueFaceName = _SurfacePressureValueFaceNameList(0)
            End If
        Else
            _SelectedSurfacePressureValueFaceName = Nothing
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, String)(Function(obj) obj.SelectedSurfacePressureValueFaceName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, List(Of String))(Function(obj) obj.SurfacePressureValueFaceNameList))
    End Sub

    '=================================================================================================
    Private Sub ResetToDefaultAssignmentType()
        ' The first available category wins, in the order gravity, surface pressure, pore
        ' pressure, temperature, strain, and the Values variant is always chosen. With no category
        ' present, _LoadType stays unchanged.
        If _GravityAssignsExist Then
            _LoadType = eLoadType.GravityMultipliers
        ElseIf _SurfacePressureAssignsExist Then
            _LoadType = eLoadType.SurfacePressureValues
        ElseIf _PorePressureAssignsExist Then
            _LoadType = eLoadType.PorePressureValues
        ElseIf _TemperatureAssignsExist Then
            _LoadType = eLoadType.TemperatureValues
        ElseIf _StrainAssignsExist Then
            _LoadType = eLoadType.StrainLoads
        End If

        ' Raised unconditionally, so the bound radio buttons re-read LoadType even when it did not
        ' change.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsSolidElementsViewModel, DisplayLoadAssignsSolidElementsViewModel.eLoadType)(Function(obj) obj.LoadType))
    End Sub

    '======================================================================================================
    Public Overrides Sub RemoveEventHandlers()
        'Signal Events that this Form is being unloaded
        MyBase.RemoveEventHandlers()

        ' Detaches the four handlers attached in DoNewActions, after the base class has done its
        ' own removal.
        RemoveHandler Events.SolidLoadAssignsChanged, AddressOf Me.LoadAssignsChanged
        RemoveHandler Events.LoadPatternsChanged, AddressOf Me.LoadPatternsChanged
        RemoveHandler Events.CoordSystemsChanged, AddressOf Me.CoordSystemsChanged
        RemoveHandler Events.AnalysisModelReadyChanged, AddressOf Me.AnalysisModelReadyFlagWasChanged
    End Sub

End Class
End Namespace
