Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia.cEnumTypeConverter

Namespace SAP2000UI

' ******************************************************************************
' * The functionality of the Display Load Assignment form is divided into the
' * following parts:  
' *        Form Code - Implements form specific code.  Is in two parts:
' *                    fFrameSelectLoadAssignsToShowXaml.xaml.vb calls
' *                    fFormBaseXaml.vb which is a base form for all Xaml
' *                    forms and includes Human Translated captions, standard
' *                    environment setup steps, and standard form close 
' *                    processing.  The code for DisplayLoadAssignsFrameObjects
' *                    in fFrameSelectLoadAssignsToShowXaml.xaml.vb has the following regions:
' *                        Required Boilerplate code
' *                        Form Constructors and Destructors
' *                        Set Defaults - Define text, shared data and controls that
' *                                        are stored but not bound to the form.
' *                        Remove Events - Unbind events for Units, Coordinate System
' *                                        data and Load Pattern data.
' *                        Modify/Show Data - Initialize the form control values 
' *                                        with Modified or Stored data values.
' *                        Form Events - Implement the Form specific processing
' *                                        when form control values are changed
' *                        Update Form - Not used unless the default Form Activated 
' *                                        data needs to be modified 
' *                        Click Options - Save the form data when the OK button is
' *                                        clicked and apply data without closing the
' *                                        form when the Apply button is clicked.
' *                        Get Results - Display the results using the displayTables
' *                                        function in CSIAPI_RESULTS
' *                        Shared Data - Implement form close save of form data in 
' *                                        the form.  
' *
' *        View - Implements form titles and captions.  The view file used is
' *                        fFrameSelectLoadAssignsToShowXaml (displayed above).
' *        Model - Data used in the ZENLELIX Bridge Application.
' *        ViewModel - Functionality still implemented in fFrameSelectLoadAssignsToShowXaml
' *                        that is common to the desktop GUI and the WEB GUI 
' *                        interfaces.  This includes data used, data class dimensions
' *                        and functionality that sets up the form with Model data.
' ******************************************************************************
Public Class DisplayLoadAssignsFrameObjectsViewModel
    Inherits ViewModelBaseDisplayObjectLoadAssigns

#Region "Enumerations"

    ''' <summary>
    ''' This is the attribute that the cDescription tags on the enums below resolve to. MyType
    ''' reports this view model as the owning type to cDescriptionAttributeBase.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(DisplayLoadAssignsFrameObjectsViewModel)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Numbering starts at 1 and each member follows in order. Apply passes the value straight to
    ''' DisplayLoadAssignsFrameObjects, so inserting or reordering members changes which load type
    ''' is displayed.
    ''' </summary>
    Public Enum eLoadType
        <cDescription("Span Loading Forces")>
        SpanLoadingForces = 1

        <cDescription("Span Loading Moments")>
        SpanLoadingMoments

        <cDescription("Gravity Multipliers")>
        GravityMultipliers

        <cDescription("Temperature Contours")>
        TemperatureContours

        <cDescription("Temperature Values")>
        TemperatureValues

        <cDescription("Temperature Gradient 22 Contours")>
        TemperatureGradient22Contours

        <cDescription("Temperature Gradient 22 Values")>
        TemperatureGradient22Values

        <cDescription("Temperature Gradient 33 Contours")>
        TemperatureGradient33Contours

        <cDescription("Temperature Gradient 33 Values")>
        TemperatureGradient33Values

        <cDescription("Deformation Loads")>
        DeformationLoads

        <cDescription("Target Forces")>
        TargetForces

        <cDescription("Strain Loads")>
        StrainLoads

        <cDescription("Span Wave Loads")>
        SpanWaveLoads

        <cDescription("Open Structure Wind Loads")>
        OpenStructureWindLoads
    End Enum

    ''' <summary>
    ''' Numbering starts at 1. Apply turns the selected description back into this integer, so each
    ''' description must stay unique and must match what GetEnumDescription produces in
    ''' UpdateStrainComponentNameList.
    ''' </summary>
    Public Enum eFrameStrainComponent
        <cDescription("Strain11")>
        Strain11 = 1

        <cDescription("Strain12")>
        Strain12

        <cDescription("Strain13")>
        Strain13

        <cDescription("Curvature1")>
        Curvature1

        <cDescription("Curvature2")>
        Curvature2

        <cDescription("Curvature3")>
        Curvature3
    End Enum

#End Region ' Enumerations

#Region " Common Required Boilerplate Code"

    ''' <summary>
    ''' These Shared fields keep the user's choices from one dialog instance to the next for the
    ''' life of the process. DoNewActions reads them, and only SaveSharedData writes them.
    ''' </summary>
    Private Shared SavedLoadType As eLoadType = eLoadType.SpanLoadingForces
    Private Shared SavedSelectedLoadPatternName As String = ""

    Private Shared SavedSelectedCSysForSpanForcesName As String = ""
    Private Shared SavedSelectedCSysForSpanMomentsName As String = ""
    Private Shared SavedSelectedCSysForGravityName As String = ""
    Private Shared SavedSelectedCSysForSpanWaveLoadsName As String = ""
    Private Shared SavedSelectedCSysForOpenStructureWindLoadsName As String = ""

    ''' <summary>
    ''' The strain component is stored as its description text, not as the enum value, because the
    ''' combo box binds to names. Apply converts it back.
    ''' </summary>
    Private Shared SavedSelectedStrainComponentName As String = GetEnumDescription(eFrameStrainComponent.Strain11, False)
    ''' <summary>
    ''' Step names are strings made by CStr, so "1" matches the first crest position that
    ''' UpdateSpanWaveLoadStepNameList builds.
    ''' </summary>
    Private Shared SavedSelectedSpanWaveLoadStepName As String = "1"

    Private Shared SavedShowSpanLoadingValues As Boolean = True
    Private Shared SavedShowJointLoadsWithSpanLoads As Boolean = True

#End Region  ' Common Required Boilerplate Code

#Region " Form Constructors and Destructors"

    ' ' This New sub is used when the form is accessed from a menu item.
    Public Sub New()
        ' A menu launch has no specific view action.
        MyBase.New(eViewAction.Unknown)

        DoNewActions()
    End Sub

    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)

        DoNewActions()
    End Sub

#End Region  ' Form Constructors and Destructors

#Region " Set Defaults - Define text, shared data and controls not to be bound to the form."

    ''' <summary>
    ''' Order matters here. The three translated texts must be set before CoordSystemsChanged,
    ''' because UpdateCSysNameList adds them to the lists and falls back to the Current Display
    ''' System text. The saved values must be copied in before the list refreshes, so each refresh
    ''' can keep a saved choice that is still valid.
    ''' </summary>
    Private Sub DoNewActions()

        _AsDefinedText = GetTranslation("None (display as defined)")
        _LocalText = GetTranslation("Frame Local")
        _CurrentDisplaySystemText = GetTranslation("Current Display System")

        ' '  Set the "Show these assignments after display" default values to existing settings for the 
        ' '  current model
        _LoadType = SavedLoadType
        _SelectedLoadPatternName = SavedSelectedLoadPatternName

        _SelectedCSysForSpanForcesName = SavedSelectedCSysForSpanForcesName
        _SelectedCSysForSpanMomentsName = SavedSelectedCSysForSpanMomentsName
        _SelectedCSysForGravityName = SavedSelectedCSysForGravityName
        _SelectedCSysForSpanWaveLoadsName = SavedSelectedCSysForSpanWaveLoadsName
        _SelectedCSysForOpenStructureWindLoadsName = SavedSelectedCSysForOpenStructureWindLoadsName

        _SelectedStrainComponentName = SavedSelectedStrainComponentName
        _SelectedSpanWaveLoadStepName = SavedSelectedSpanWaveLoadStepName

        _ShowSpanLoadingValues = SavedShowSpanLoadingValues
        _ShowJointLoadsWithSpanLoads = SavedShowJointLoadsWithSpanLoads
            
        ' Create the view to enable the usage of UI elements in code 
        CreateView(ViewEnum.DisplayLoadAssignsFrameObjects, Nothing)

        ' Bind in dialog box events here.
        AddHandler Events.FrameLoadAssignsChanged, New Events.FrameLoadAssignsChangedEventHandler(AddressOf LoadAssignsChanged)
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged

        ' Each handler is also called once directly, so the lists and flags are filled before the
        ' first event arrives. LoadAssignsChanged runs last because it looks up the pattern by
        ' _SelectedLoadPatternName.
        LoadPatternsChanged()
        CoordSystemsChanged()
        LoadAssignsChanged()

        ' ' If the Model is not being initialized reset the form controls to the current active LoadPattern data and enable correct buttons.
        If View IsNot Nothing Then
            AddHandler View.Activated, AddressOf FormActivated
        End If
        ' This runs once with no sender, even when there is no View, so the first refresh and the
        ' Apply/OK update do not wait for an Activated event.
        FormActivated(Nothing, Nothing)

    End Sub

    Private _FrameObjectsExist As Boolean
    Private _AsDefinedText As String
    Private _LocalText As String
    Private _CurrentDisplaySystemText As String

#Region "Show these assignments after display Data"

    ' ' Make the LoadType Property public since it must be directly accessed 
    ' ' via a GUI radio button to enable two way binding.
    Public Property LoadType As eLoadType
        Get
            ' Each *Selected property is derived from _LoadType, so all of them are notified here.
            ' The temperature, deformation and target force types have no *Selected property to
            ' notify.
            Return _LoadType
        End Get
        Set(value As eLoadType)
            _LoadType = value
            OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.LoadType)
            OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.SpanLoadingForcesSelected)
            OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.SpanLoadingMomentsSelected)
            OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.GravityMultipliersSelected)
            OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.StrainLoadsSelected)
            OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.SpanWaveLoadsSelected)
            OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.OpenStructureWindLoadsSelected)
            ' Do not call UpdateApply() or UpdateOK() for these captions because there is no way to 
            ' have an active radio button (LoadType) for a LoadPattern where there are no assignments.
        End Set
    End Property
    Private _LoadType As eLoadType

    ''' <summary>
    ''' The *AssignsExist flags are set only in LoadAssignsChanged, for the currently selected load
    ''' pattern. They are read-only so the view can only bind to them.
    ''' </summary>
    Public ReadOnly Property SpanLoadingForceAssignsExist As Boolean
        Get
            Return _SpanLoadingForceAssignsExist
        End Get
    End Property
    Private _SpanLoadingForceAssignsExist As Boolean

    Public ReadOnly Property SpanLoadingMomentAssignsExist As Boolean
        Get
            Return _SpanLoadingMomentAssignsExist
        End Get
    End Property
    Private _SpanLoadingMomentAssignsExist As Boolean

    Public ReadOnly Property GravityAssignsExist As Boolean
        Get
            Return _GravityAssignsExist
        End Get
    End Property
    Private _GravityAssignsExist As Boolean
    Public ReadOnly Property TemperatureAssignsExist As Boolean
        Get
            Return _TemperatureAssignsExist
        End Get
    End Property
    Private _TemperatureAssignsExist As Boolean

    Public ReadOnly Property TemperatureGradient22AssignsExist As Boolean
        Get
            Return _TemperatureGradient22AssignsExist
        End Get
    End Property
    Private _TemperatureGradient22AssignsExist As Boolean

    Public ReadOnly Property TemperatureGradient33AssignsExist As Boolean
        Get
            Return _TemperatureGradient33AssignsExist
        End Get
    End Property
    Private _TemperatureGradient33AssignsExist As Boolean
    Public ReadOnly Property DeformationAssignsExist As Boolean
        Get
            Return _DeformationAssignsExist
        End Get
    End Property
    Private _DeformationAssignsExist As Boolean
    Public ReadOnly Property TargetForceAssignsExist As Boolean
        Get
            Return _TargetForceAssignsExist
        End Get
    End Property
    Private _TargetForceAssignsExist As Boolean
    Public ReadOnly Property StrainAssignsExist As Boolean
        Get
            Return _StrainAssignsExist
        End Get
    End Property
    Private _StrainAssignsExist As Boolean
    Public ReadOnly Property SpanWaveLoadAssignsExist As Boolean
        Get
            Return _SpanWaveLoadAssignsExist
        End Get
    End Property
    Private _SpanWaveLoadAssignsExist As Boolean
    Public ReadOnly Property OpenStructureWindAssignsExist As Boolean
        Get
            Return _OpenStructureWindAssignsExist
        End Get
    End Property
    Private _OpenStructureWindAssignsExist As Boolean

    ''' <summary>
    ''' The result is true only when this load type is chosen and the pattern has assignments of
    ''' that kind. For example, with LoadType = StrainLoads and no strain assignments,
    ''' StrainLoadsSelected is False and no strain radio button is checked.
    ''' </summary>
    Public ReadOnly Property SpanLoadingForcesSelected As Boolean
        Get
            Return _LoadType = eLoadType.SpanLoadingForces AndAlso _SpanLoadingForceAssignsExist
        End Get
    End Property

    Public ReadOnly Property SpanLoadingMomentsSelected As Boolean
        Get
            Return _LoadType = eLoadType.SpanLoadingMoments AndAlso _SpanLoadingMomentAssignsExist
        End Get
    End Property

    Public ReadOnly Property GravityMultipliersSelected As Boolean
        Get
            Return _LoadType = eLoadType.GravityMultipliers AndAlso _GravityAssignsExist
        End Get
    End Property

    Public ReadOnly Property StrainLoadsSelected As Boolean
        Get
            Return _LoadType = eLoadType.StrainLoads AndAlso _StrainAssignsExist
        End Get
    End Property

    Public ReadOnly Property SpanWaveLoadsSelected As Boolean
        Get
            Return _LoadType = eLoadType.SpanWaveLoads AndAlso _SpanWaveLoadAssignsExist
        End Get
    End Property

    Public ReadOnly Property OpenStructureWindLoadsSelected As Boolean
        Get
            Return _LoadType = eLoadType.OpenStructureWindLoads AndAlso _OpenStructureWindAssignsExist
        End Get
    End Property

    ' ' Make the CSysNameList Property public since it must be directly accessed 
    ' ' via a GUI (Combobox) to enable sorting after BindingList<> not available. Clone the 
    ' ' values to avoid setting the selected value when a list item is clicked.
    Public ReadOnly Property CSysNameList As List(Of String)
        Get
            ' Each call returns a new copy. After the PropertyChanged notification the binding
            ' gets a fresh list instance, and edits to the copy do not reach _CSysNameList.
            Dim clonedString As New List(Of String)
            For index As Integer = 0 To _CSysNameList.Count - 1
                clonedString.Add(_CSysNameList(index))
            Next index
            Return clonedString
        End Get
    End Property
    Private _CSysNameList As New List(Of String)

    ''' <summary>
    ''' This list adds the None (display as defined) entry. Span forces, span moments and span wave
    ''' loads use it. Gravity and open structure wind use CSysNameList, which does not have that
    ''' entry.
    ''' </summary>
    Public ReadOnly Property CSysNameListWithAsDefined As List(Of String)
        Get
            Dim clonedString As New List(Of String)
            For index As Integer = 0 To _CSysNameListWithAsDefined.Count - 1
                clonedString.Add(_CSysNameListWithAsDefined(index))
            Next index
            Return clonedString
        End Get
    End Property
    Private _CSysNameListWithAsDefined As New List(Of String)

    ' ' Make the CSysName Properties public since they must be directly accessed 
    ' ' via a GUI (Combobox) to enable two way binding.
    Public Property SelectedCSysForSpanForcesName As String
        Get
            Return _SelectedCSysForSpanForcesName
        End Get
        Set(value As String)
            _SelectedCSysForSpanForcesName = value
        End Set
    End Property
    Private _SelectedCSysForSpanForcesName As String

    Public Property SelectedCSysForSpanMomentsName As String
        Get
            Return _SelectedCSysForSpanMomentsName
        End Get
        Set(value As String)
            _SelectedCSysForSpanMomentsName = value
        End Set
    End Property
    Private _SelectedCSysForSpanMomentsName As String
    Public Property SelectedCSysForGravityName As String
        Get
            Return _SelectedCSysForGravityName
        End Get
        Set(value As String)
            _SelectedCSysForGravityName = value
        End Set
    End Property
    Private _SelectedCSysForGravityName As String

    Public Property SelectedCSysForSpanWaveLoadsName As String
        Get
            Return _SelectedCSysForSpanWaveLoadsName
        End Get
        Set(value As String)
            _SelectedCSysForSpanWaveLoadsName = value
        End Set
    End Property
    Private _SelectedCSysForSpanWaveLoadsName As String

    Public Property SelectedCSysForOpenStructureWindLoadsName As String
        Get
            Return _SelectedCSysForOpenStructureWindLoadsName
        End Get
        Set(value As String)
            _SelectedCSysForOpenStructureWindLoadsName = value
        End Set
    End Property
    Private _SelectedCSysForOpenStructureWindLoadsName As String

    ' ' Make the StrainComponentNameList Property public since it must be directly accessed 
    ' ' via a GUI (Combobox) to enable sorting after BindingList<> not available. Clone the 
    ' ' values to avoid setting the selected value when a list item is clicked.
    Public ReadOnly Property StrainComponentNameList As List(Of String)
        Get
            Dim clonedString As New List(Of String)
            For index As Integer = 0 To _StrainComponentNameList.Count - 1
                clonedString.Add(_StrainComponentNameList(index))
            Next index
            Return clonedString
        End Get
    End Property
    Private _StrainComponentNameList As New List(Of String)

    ' ' Make the StrainName Properties public since it must be directly accessed 
    ' ' via a GUI (Combobox) to enable two way binding.
    Public Property SelectedStrainComponentName As String
        Get
            Return _SelectedStrainComponentName
        End Get
        Set(value As String)
            _SelectedStrainComponentName = value
        End Set
    End Property
    Private _SelectedStrainComponentName As String

    ' ' Make the SpanWaveLoadStepNameList Property public since it must be directly accessed 
    ' ' via a GUI (Combobox) to enable sorting after BindingList<> not available. Clone the 
    ' ' values to avoid setting the selected value when a list item is clicked.
    Public ReadOnly Property SpanWaveLoadStepNameList As List(Of String)
        Get
            Dim clonedString As New List(Of String)
            For index As Integer = 0 To _SpanWaveLoadStepNameList.Count - 1
                clonedString.Add(_SpanWaveLoadStepNameList(index))
            Next index
            Return clonedString
        End Get
    End Property
    Private _SpanWaveLoadStepNameList As New List(Of String)

    ' ' Make the SpanWaveLoadStepName Properties public since it must be directly accessed 
    ' ' via a GUI (Combobox) to enable two way binding.
    Public Property SelectedSpanWaveLoadStepName As String
        Get
            Return _SelectedSpanWaveLoadStepName
        End Get
        Set(value As String)
            _SelectedSpanWaveLoadStepName = value
        End Set
    End Property
    Private _SelectedSpanWaveLoadStepName As String

    ' ' Make the ShowSpanLoadingValues Property public since it must be directly checked 
    ' ' and unchecked via a GUI (checkbox) to enable two way binding.
    Public Property ShowSpanLoadingValues As Boolean
        Get
            Return _ShowSpanLoadingValues
        End Get
        Set(value As Boolean)
            _ShowSpanLoadingValues = value
            OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.ShowSpanLoadingValues)

            ' Do not call UpdateApply() or UpdateOK() for these captions because there is no way to 
            ' define bad data for a CheckBox
        End Set
    End Property
    Private _ShowSpanLoadingValues As Boolean

    ' ' Make the ShowJointLoadsWithSpanLoads Property public since it must be directly checked 
    ' ' and unchecked via a GUI (checkbox) to enable two way binding.
    Public Property ShowJointLoadsWithSpanLoads As Boolean
        Get
            Return _ShowJointLoadsWithSpanLoads
        End Get
        Set(value As Boolean)
            _ShowJointLoadsWithSpanLoads = value
            OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.ShowJointLoadsWithSpanLoads)

            ' Do not call UpdateApply() or UpdateOK() for these captions because there is no way to 
            ' define bad data for a CheckBox
        End Set
    End Property
    Private _ShowJointLoadsWithSpanLoads As Boolean

#End Region

#End Region  ' Set Defaults - Define text, shared data and controls not to be bound to the form.

#Region " Translated Captions for the Form Controls and the Import File Filter"

    Public Overrides ReadOnly Property TranslationKey As String
        Get
            Return "DisplayLoadAssignsFrameObjects"
        End Get
    End Property

    Public ReadOnly Property txtDisplayLoadAssignsFrameObjects As String
        Get
            Return GetTranslation("Display Load Assigns - Frame Objects")
        End Get
    End Property

#Region "Show these assignments after display"

    Public ReadOnly Property txtSpanLoadingForces As String
        Get
            Return GetTranslation("Span Loading (Forces)")
        End Get
    End Property
    Public ReadOnly Property txtSpanLoadingMoments As String
        Get
            Return GetTranslation("Span Loading (Moments)")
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

    Public ReadOnly Property txtTemperatureGradient22Contours As String
        Get
            Return GetTranslation("Temperature Gradient 2-2 Contours")
        End Get
    End Property

    Public ReadOnly Property txtTemperatureGradient22Values As String
        Get
            Return GetTranslation("Temperature Gradient 2-2 Values")
        End Get
    End Property

    Public ReadOnly Property txtTemperatureGradient33Contours As String
        Get
            Return GetTranslation("Temperature Gradient 3-3 Contours")
        End Get
    End Property

    Public ReadOnly Property txtTemperatureGradient33Values As String
        Get
            Return GetTranslation("Temperature Gradient 3-3 Values")
        End Get
    End Property

    Public ReadOnly Property txtDeformationLoad As String
        Get
            Return GetTranslation("Deformation Load")
        End Get
    End Property

    Public ReadOnly Property txtTargetForce As String
        Get
            Return GetTranslation("Target Force")
        End Get
    End Property
    Public ReadOnly Property txtStrainLoads As String
        Get
            Return GetTranslation("Strain Loads")
        End Get
    End Property
    Public ReadOnly Property txtComponent As String
        Get
            Return GetTranslation("Component")
        End Get
    End Property
    Public ReadOnly Property txtSpanWaveLoads As String
        Get
            Return GetTranslation("Span Wave Loads")
        End Get
    End Property

    Public ReadOnly Property txtLoadStep As String
        Get
            Return GetTranslation("Load Step")
        End Get
    End Property
    Public ReadOnly Property txtOpenStructureWindLoads As String
        Get
            Return GetTranslation("Open Structure Wind Loads")
        End Get
    End Property
    Public ReadOnly Property txtShowJointLoadswithSpanLoads As String
        Get
            Return GetTranslation("Show Joint Loads with Span Loads")
        End Get
    End Property
    Public ReadOnly Property txtShowSpanLoadingValues As String
        Get
            Return GetTranslation("Show Span Loading Values")
        End Get
    End Property
#End Region

#End Region  ' Translated Captions for the Form Controls and the Import File Filter

#Region " Context Specific Help Topic."

    Public Overrides ReadOnly Property SAP2000HelpTopic As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.htxUserInterfaceSAP2000BasefDisplayLoadAssignsFrameObjectsForm
        End Get
    End Property

    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.htxUserInterfaceZenleLixBridgeBasefDisplayLoadAssignsFrameObjectsForm
        End Get
    End Property

#End Region  ' Context Specific Help Topic.

#Region " Form Events"

    ''' <summary>
    ''' The model may have changed while the dialog was inactive, so every activation refreshes the
    ''' patterns, coordinate systems and assignment flags before Apply and OK are updated.
    ''' </summary>
    Private Sub FormActivated(sender As Object, e As EventArgs)

        ' ' Determine if objects exist.
        Dim ObjectsExist = CallBackDefinitions.GetFrameObjectsExist()
        _ObjectsExist = ObjectsExist

        LoadPatternsChanged()
        CoordSystemsChanged()
        LoadAssignsChanged()
        UpdateApply()
        UpdateOK()

    End Sub

#End Region  ' Form Events

#Region " Click Options - Save the form data when the OK button is clicked and apply data without closing the form when the Apply button is clicked."

    ''' <summary>
    ''' SaveSharedData runs first, and every value below is read from the Saved* copies rather than
    ''' the instance fields. The display therefore matches exactly what the next dialog instance
    ''' will start from. When there is no view, validation is skipped.
    ''' </summary>
    Protected Overrides Sub Apply(Optional fromOK As Boolean = False)

        ' ' Don't process invalid data on the apply call back.
        If _View Is Nothing OrElse ValidateView(_View) Then
            SaveSharedData()


            ' ' Get the LoadPattern index for this operation.
            Dim loadPatternIndex = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, SavedSelectedLoadPatternName)

            ' ' Setup the Coordinate System based on the load type.
            Dim CSysName As String = ""
            ' Temperature, deformation, target force and strain load types have no coordinate
            ' system choice in this dialog. CSysName stays empty for them.
            Select Case SavedLoadType
                Case eLoadType.SpanLoadingForces
                    CSysName = SavedSelectedCSysForSpanForcesName
                Case eLoadType.SpanLoadingMoments
                    CSysName = SavedSelectedCSysForSpanMomentsName
                Case eLoadType.GravityMultipliers
                    CSysName = SavedSelectedCSysForGravityName
                Case eLoadType.SpanWaveLoads
                    CSysName = SavedSelectedCSysForSpanWaveLoadsName
                Case eLoadType.OpenStructureWindLoads
                    CSysName = SavedSelectedCSysForOpenStructureWindLoadsName
            End Select

            ' The coordinate system sent to the display is coded: -1 for Frame Local, -2 for
            ' Current Display System, -3 for None (display as defined), and otherwise the index
            ' GetIndex finds for a named system. The match is made against the translated texts
            ' set in DoNewActions, so these must be the same strings that UpdateCSysNameList put
            ' in the lists.
            Dim desiredCoordinateSystem = 1
            If CSysName = _LocalText Then
                desiredCoordinateSystem = -1
            ElseIf CSysName = _CurrentDisplaySystemText Then
                desiredCoordinateSystem = -2
            ElseIf CSysName = _AsDefinedText Then
                desiredCoordinateSystem = -3
            Else
                desiredCoordinateSystem = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, CSysName)
            End If

            ' ' Setup the desired component based on the load type.
            Dim desiredComponent = 1
            ' The default of 1 is the value of Strain11. For strain loads, the stored description
            ' is mapped back to its enum integer, so "Curvature2" gives 5.
            If SavedLoadType = eLoadType.StrainLoads Then
                If SavedSelectedStrainComponentName IsNot Nothing Then
                    desiredComponent = GetEnumIntegerValueFromDescription(GetType(eFrameStrainComponent), SavedSelectedStrainComponentName, False)
                End If
            End If

            ' ' Setup the Wave Load step number based on the load type.
            Dim loadStepIndex = 1
            ' Step names are built with CStr(1..n), so CInt gives back the crest position number:
            ' "3" gives 3. Every other load type sends step 1.
            If SavedLoadType = eLoadType.SpanWaveLoads Then
                loadStepIndex = CInt(SavedSelectedSpanWaveLoadStepName)
            End If


            ' ' Call the DisplayLoadAssignsFrameObjects function.
            CallBackDefinitions.DisplayLoadAssignsFrameObjects(SavedLoadType, loadPatternIndex, desiredCoordinateSystem, desiredComponent, loadStepIndex, SavedShowJointLoadsWithSpanLoads, SavedShowSpanLoadingValues)
        End If
    End Sub

    ' ' Because SavedShowJointLoadswithSpanLoads is Shared, account for the fact that the 
    ' ' caller may have called another form which has set it and now this form is using it.
    Protected Overrides Sub SaveSharedData()
        ' This copies every instance choice into the Shared fields, so the next dialog instance
        ' starts from them.
        SavedLoadType = _LoadType
        SavedSelectedLoadPatternName = _SelectedLoadPatternName

        SavedSelectedCSysForSpanForcesName = _SelectedCSysForSpanForcesName
        SavedSelectedCSysForSpanMomentsName = _SelectedCSysForSpanMomentsName
        SavedSelectedCSysForGravityName = _SelectedCSysForGravityName
        SavedSelectedCSysForSpanWaveLoadsName = _SelectedCSysForSpanWaveLoadsName
        SavedSelectedCSysForOpenStructureWindLoadsName = _SelectedCSysForOpenStructureWindLoadsName

        SavedSelectedStrainComponentName = _SelectedStrainComponentName
        SavedSelectedSpanWaveLoadStepName = _SelectedSpanWaveLoadStepName

        SavedShowSpanLoadingValues = _ShowSpanLoadingValues
        SavedShowJointLoadsWithSpanLoads = _ShowJointLoadsWithSpanLoads
    End Sub

#End Region  ' Click Options - Save the form data when the OK button is clicked and apply data without closing the form when the Apply button is clicked.

#Region " Change Units."

    ''' <summary>
    ''' No value in this dialog depends on units.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
    End Sub

#End Region

#Region " Update Form - Modify/Show Data - Update the form when Load Assigns to be modified change"

    ''' <summary>
    ''' The assignment flags are filled by reference from the callback, for the pattern currently
    ''' chosen. The load type is corrected before the strain and step lists are rebuilt and before
    ''' any notification is raised, so the view only ever sees the final state.
    ''' </summary>
    Protected Overrides Sub LoadAssignsChanged()

        ' ' Update Assignments Exist buttons on display.
        Dim loadPatternIndex = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, _SelectedLoadPatternName)

        Dim hasSpanLoadingForceAssigns = False
        Dim hasSpanLoadingMomentAssigns = False
        Dim hasGravityAssigns = False
        Dim hasTemperatureAssigns = False
        Dim hasTemperatureGradient22Assigns = False
        Dim hasTemperatureGradient33Assigns = False
        Dim hasDeformationAssigns = False
        Dim hasTargetForceAssigns = False
        Dim hasStrainAssigns = False
        Dim hasSpanWaveLoadAssigns = False
        Dim hasOpenStructureWindAssigns = False

        CallBackDefinitions.GetFrameLoadAssignsExist(loadPatternIndex, hasSpanLoadingForceAssigns, hasSpanLoadingMomentAssigns, hasGravityAssigns, hasTemperatureAssigns, hasTemperatureGradient22Assigns, hasTemperatureGradient33Assigns, hasDeformationAssigns, hasTargetForceAssigns, hasStrainAssigns, hasSpanWaveLoadAssigns, hasOpenStructureWindAssigns)

        _SpanLoadingForceAssignsExist = hasSpanLoadingForceAssigns
        _SpanLoadingMomentAssignsExist = hasSpanLoadingMomentAssigns
        _GravityAssignsExist = hasGravityAssigns
        _TemperatureAssignsExist = hasTemperatureAssigns
        _TemperatureGradient22AssignsExist = hasTemperatureGradient22Assigns
        _TemperatureGradient33AssignsExist = hasTemperatureGradient33Assigns
        _DeformationAssignsExist = hasDeformationAssigns
        _TargetForceAssignsExist = hasTargetForceAssigns
        _StrainAssignsExist = hasStrainAssigns
        _SpanWaveLoadAssignsExist = hasSpanWaveLoadAssigns
        _OpenStructureWindAssignsExist = hasOpenStructureWindAssigns

        ' ' If asign type not available for LoadPattern, reset to first assign type available.
        If _LoadType = eLoadType.SpanLoadingForces AndAlso Not _SpanLoadingForceAssignsExist Then
            ' ' Span Loading Forces assignments don't exist for this LoadPattern.
            ' ' Find another Assignment type to make available for modification.
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.SpanLoadingMoments AndAlso Not _SpanLoadingMomentAssignsExist Then
            ' ' Span Loading Moments assignments don't exist for this LoadPattern.
            ' ' Find another Assignment type to make available for modification.
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.GravityMultipliers AndAlso Not _GravityAssignsExist Then
            ' ' Gravity Multipliers assignments don't exist for this LoadPattern.
            ' ' Find another Assignment type to make available for modification.
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureContours AndAlso Not _TemperatureAssignsExist Then
            ' ' Temperature assignments don't exist for this LoadPattern.
            ' ' Find another Assignment type to make available for modification.
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureValues AndAlso Not _TemperatureAssignsExist Then
            ' ' Temperature assignments don't exist for this LoadPattern.
            ' ' Find another Assignment type to make available for modification.
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureGradient22Contours AndAlso Not _TemperatureGradient22AssignsExist Then
            ' ' Temperature gradient 22 assignments don't exist for this LoadPattern.
            ' ' Find another Assignment type to make available for modification.
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureGradient22Values AndAlso Not _TemperatureGradient22AssignsExist Then
            ' ' Temperature gradient 22 assignments don't exist for this LoadPattern.
            ' ' Find another Assignment type to make available for modification.
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureGradient33Contours AndAlso Not _TemperatureGradient33AssignsExist Then
            ' ' Temperature gradient 33 assignments don't exist for this LoadPattern.
            ' ' Find another Assignment type to make available for modification.
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureGradient33Values AndAlso Not _TemperatureGradient33AssignsExist Then
            ' ' Temperature gradient 33 assignments don't exist for this LoadPattern.
            ' ' Find another Assignment type to make available for modification.
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.DeformationLoads AndAlso Not _DeformationAssignsExist Then
            ' ' Deformation assignments don't exist for this LoadPattern.
            ' ' Find another Assignment type to make available for modification.
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TargetForces AndAlso Not _TargetForceAssignsExist Then
            ' ' Target Force Assigns assignments don't exist for this LoadPattern.
            ' ' Find another Assignment type to make available for modification.
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.StrainLoads AndAlso Not _StrainAssignsExist Then
            ' ' Strain assignments don't exist for this LoadPattern.
            ' ' Find another Assignment type to make available for modification.
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.SpanWaveLoads AndAlso Not _SpanWaveLoadAssignsExist Then
            ' ' Span Wave Load assignments don't exist for this LoadPattern.
            ' ' Find another Assignment type to make available for modification.
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.OpenStructureWindLoads AndAlso Not _OpenStructureWindAssignsExist Then
            ' ' Open Structre Wind Load assignments don't exist for this LoadPattern.
            ' ' Find another Assignment type to make available for modification.
            ResetToDefaultAssignmentType()
        End If

        ' The strain components and wave steps depend on the load pattern, so they are rebuilt on
        ' every assignment change. The current choice is passed in so it is kept when it is still
        ' offered.
        UpdateStrainComponentNameList(_SelectedStrainComponentName)
        UpdateSpanWaveLoadStepNameList(_SelectedSpanWaveLoadStepName)

        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.SpanLoadingForceAssignsExist)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.SpanLoadingMomentAssignsExist)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.GravityAssignsExist)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.TemperatureAssignsExist)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.TemperatureGradient22AssignsExist)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.TemperatureGradient33AssignsExist)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.DeformationAssignsExist)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.TargetForceAssignsExist)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.StrainAssignsExist)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.SpanWaveLoadAssignsExist)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.OpenStructureWindAssignsExist)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.SpanLoadingForcesSelected)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.SpanLoadingMomentsSelected)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.GravityMultipliersSelected)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.StrainLoadsSelected)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.SpanWaveLoadsSelected)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.OpenStructureWindLoadsSelected)

        ' Apply and OK are updated last so they reflect the corrected load type and the new flags.
        UpdateApply()
        UpdateOK()
    End Sub

    ''' <summary>
    ''' This returns true when the pattern has assignments of any kind. The order of the checks does
    ''' not change the result.
    ''' </summary>
    Protected Overrides Function LoadExists() As Boolean

        If _SpanLoadingForceAssignsExist Then
            Return True
        ElseIf _SpanLoadingMomentAssignsExist Then
            Return True
        ElseIf _GravityAssignsExist Then
            Return True
        ElseIf _TemperatureAssignsExist Then
            Return True
        ElseIf _TemperatureGradient22AssignsExist Then
            Return True
        ElseIf _TemperatureGradient33AssignsExist Then
            Return True
        ElseIf _DeformationAssignsExist Then
            Return True
        ElseIf _TargetForceAssignsExist Then
            Return True
        ElseIf _StrainAssignsExist Then
            Return True
        ElseIf _SpanWaveLoadAssignsExist Then
            Return True
        ElseIf _OpenStructureWindAssignsExist Then
            Return True
        Else
            Return False
        End If

    End Function

#End Region  ' Update Form - Modify/Show Data - Update the form when Load Assigns to be modified change

#Region " Update Form - Update the form when Coordinate System data changes."

    ''' <summary>
    ''' The current selections are passed in so each one survives the rebuild when its system still
    ''' exists.
    ''' </summary>
    Private Sub CoordSystemsChanged()
        UpdateCSysNameList(_SelectedCSysForSpanForcesName, _SelectedCSysForSpanMomentsName, _SelectedCSysForGravityName, _SelectedCSysForSpanWaveLoadsName, _SelectedCSysForOpenStructureWindLoadsName)
    End Sub

    ' '' This is a helper function used to update data when the Coorinate System is changed.
    Private Sub UpdateCSysNameList(Optional ByVal desiredSelectedNameForSpanForces As String = "",
                                   Optional ByVal desiredSelectedNameForSpanMoments As String = "",
                                   Optional ByVal desiredSelectedNameForGravity As String = "",
                                   Optional ByVal desiredSelectedNameForSpanWaveLoads As String = "",
                                   Optional ByVal desiredSelectedNameForOpenStructureWindLoads As String = "")

        ' ' Setup the Coordinate System Name Lists and Selected CSystem Name (Combo box).
        _CSysNameList.Clear()
        _CSysNameListWithAsDefined.Clear()

        ' This refills SAPData.NumberCoordSystems and SAPData.CoordSystem, which the loop below
        ' reads with indexes from 1 to the count.
        CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)

        ' The fixed entries are added before the sort, so they are sorted together with the
        ' model's system names.
        _CSysNameList.Add(_LocalText)
        _CSysNameList.Add(_CurrentDisplaySystemText)

        _CSysNameListWithAsDefined.Add(_LocalText)
        _CSysNameListWithAsDefined.Add(_CurrentDisplaySystemText)
        _CSysNameListWithAsDefined.Add(_AsDefinedText)

        For cSysIndex As Integer = 1 To SAPData.NumberCoordSystems
            ' Coordinate systems whose alive flag is false are left out, so a deleted system
            ' cannot be offered.
            If SAPData.CoordSystem(cSysIndex).alive Then
                _CSysNameList.Add(SAPData.CoordSystem(cSysIndex).csname)
                _CSysNameListWithAsDefined.Add(SAPData.CoordSystem(cSysIndex).csname)
            End If
        Next cSysIndex

        fFormBaseZero.SortListBoxLabels(_CSysNameList)
        fFormBaseZero.SortListBoxLabels(_CSysNameListWithAsDefined)

        ' ' Maintain existing selected values if selected name exists in list.
        If _CSysNameList.Count > 0 Then
            ' A desired name that is empty or no longer in the list falls back to Current Display
            ' System. Gravity and wind are checked against the list without As Defined, so a saved
            ' As Defined choice does not carry over to them.
            If desiredSelectedNameForGravity <> "" AndAlso _CSysNameList.Contains(desiredSelectedNameForGravity) Then
                _SelectedCSysForGravityName = desiredSelectedNameForGravity
            Else
                _SelectedCSysForGravityName = _CurrentDisplaySystemText
            End If
            If desiredSelectedNameForOpenStructureWindLoads <> "" AndAlso _CSysNameList.Contains(desiredSelectedNameForOpenStructureWindLoads) Then
                _SelectedCSysForOpenStructureWindLoadsName = desiredSelectedNameForOpenStructureWindLoads
            Else
                _SelectedCSysForOpenStructureWindLoadsName = _CurrentDisplaySystemText
            End If
        Else
            _SelectedCSysForGravityName = Nothing
            _SelectedCSysForOpenStructureWindLoadsName = Nothing
        End If
        If _CSysNameListWithAsDefined.Count > 0 Then
            ' Span forces, span moments and span wave loads are checked against the list that
            ' includes As Defined. A missing or empty name falls back to Current Display System.
            If desiredSelectedNameForSpanForces <> "" AndAlso _CSysNameListWithAsDefined.Contains(desiredSelectedNameForSpanForces) Then
                _SelectedCSysForSpanForcesName = desiredSelectedNameForSpanForces
            Else
                _SelectedCSysForSpanForcesName = _CurrentDisplaySystemText
            End If
            If desiredSelectedNameForSpanMoments <> "" AndAlso _CSysNameListWithAsDefined.Contains(desiredSelectedNameForSpanMoments) Then
                _SelectedCSysForSpanMomentsName = desiredSelectedNameForSpanMoments
            Else
                _SelectedCSysForSpanMomentsName = _CurrentDisplaySystemText
            End If
            If desiredSelectedNameForSpanWaveLoads <> "" AndAlso _CSysNameListWithAsDefined.Contains(desiredSelectedNameForSpanWaveLoads) Then
                _SelectedCSysForSpanWaveLoadsName = desiredSelectedNameForSpanWaveLoads
            Else
                _SelectedCSysForSpanWaveLoadsName = _CurrentDisplaySystemText
            End If
        Else
            _SelectedCSysForSpanForcesName = Nothing
            _SelectedCSysForSpanMomentsName = Nothing
            _SelectedCSysForSpanWaveLoadsName = Nothing
        End If

        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.CSysNameList)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.CSysNameListWithAsDefined)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.SelectedCSysForSpanForcesName)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.SelectedCSysForSpanMomentsName)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.SelectedCSysForGravityName)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.SelectedCSysForSpanWaveLoadsName)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.SelectedCSysForOpenStructureWindLoadsName)

    End Sub

#End Region  ' Update Form - Update the form when Coordinate System data changes.

#Region " Subroutines that update the form when modifying Load Assigns."

    ' '' This is a helper function used to update data when changing the Strain Component Name List.
    Private Sub UpdateStrainComponentNameList(Optional ByVal desiredSelectedName As String = "")

        ' ' Setup the Strain Component Name List and Selected Strain Component Name (Combo box).
        _StrainComponentNameList.Clear()

        ' Only the strain components that this pattern's assignments use are offered.
        Dim loadPatternIndex = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, _SelectedLoadPatternName)
        Dim strainList As List(Of eFrameStrainComponent) = Nothing
        CallBackDefinitions.GetFrameStrainComponents(loadPatternIndex, strainList)


        ' Names are added in the fixed enum order, Strain11 through Curvature3, whatever order the
        ' callback returns them in.
        If strainList.Contains(eFrameStrainComponent.Strain11) Then _StrainComponentNameList.Add(GetEnumDescription(eFrameStrainComponent.Strain11, False))
        If strainList.Contains(eFrameStrainComponent.Strain12) Then _StrainComponentNameList.Add(GetEnumDescription(eFrameStrainComponent.Strain12, False))
        If strainList.Contains(eFrameStrainComponent.Strain13) Then _StrainComponentNameList.Add(GetEnumDescription(eFrameStrainComponent.Strain13, False))
        If strainList.Contains(eFrameStrainComponent.Curvature1) Then _StrainComponentNameList.Add(GetEnumDescription(eFrameStrainComponent.Curvature1, False))
        If strainList.Contains(eFrameStrainComponent.Curvature2) Then _StrainComponentNameList.Add(GetEnumDescription(eFrameStrainComponent.Curvature2, False))
        If strainList.Contains(eFrameStrainComponent.Curvature3) Then _StrainComponentNameList.Add(GetEnumDescription(eFrameStrainComponent.Curvature3, False))

        ' ' Maintain existing selected values if selected name exists in list.
        If _StrainComponentNameList.Count > 0 Then
            ' A choice that is kept must be in the list. Otherwise the first available component
            ' is used. When the pattern has no strain components, the choice becomes Nothing.
            If desiredSelectedName <> "" AndAlso _StrainComponentNameList.Contains(desiredSelectedName) Then
                _SelectedStrainComponentName = desiredSelectedName
            Else
                _SelectedStrainComponentName = _StrainComponentNameList(0)
            End If
        Else
            _SelectedStrainComponentName = Nothing
        End If

        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.SelectedStrainComponentName)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.StrainComponentNameList)
    End Sub
    ' '' This is a helper function used to update data when changing the Span Wave Load Step Name List.
    Private Sub UpdateSpanWaveLoadStepNameList(Optional ByVal desiredSelectedName As String = "")

        ' ' Setup the Span Wave Load Step Name List and Selected Load Step Name (Combo box).
        _SpanWaveLoadStepNameList.Clear()

        Dim loadPatternIndex = CallBackDefinitions.GetIndex("LoadPattern", SAPData.NumberLoadPatterns, _SelectedLoadPatternName)
        Dim numberOfCrestPositions As Integer
        ' The number of crest positions sets the steps offered, named "1" to "n". A count of zero
        ' leaves the list empty and the choice Nothing.
        CallBackDefinitions.GetWaveLoadNumberOfCrestPositions(loadPatternIndex, numberOfCrestPositions)
        For crestPositionIndex As Integer = 1 To numberOfCrestPositions
            _SpanWaveLoadStepNameList.Add(CStr(crestPositionIndex))
        Next crestPositionIndex

        ' ' Maintain existing selected values if selected name exists in list.
        If _SpanWaveLoadStepNameList.Count > 0 Then
            ' The previous step is kept only if it still exists. Otherwise step "1" is chosen.
            If desiredSelectedName <> "" AndAlso _SpanWaveLoadStepNameList.Contains(desiredSelectedName) Then
                _SelectedSpanWaveLoadStepName = desiredSelectedName
            Else
                _SelectedSpanWaveLoadStepName = _SpanWaveLoadStepNameList(0)
            End If
        Else
            _SelectedSpanWaveLoadStepName = Nothing
        End If

        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.SelectedSpanWaveLoadStepName)
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.SpanWaveLoadStepNameList)
    End Sub

    ' ' This is a helper function used to update data when all Assignments to the selected type ( LoadType) have 
    ' ' been removed. Resets assignment type to the first type available.
    Private Sub ResetToDefaultAssignmentType()
        ' The fixed priority here picks the first kind of assignment that exists. Temperature
        ' kinds land on their Values variant, not Contours. If no kind exists, _LoadType is left
        ' unchanged.
        If _SpanLoadingForceAssignsExist Then
            _LoadType = eLoadType.SpanLoadingForces
        ElseIf _SpanLoadingMomentAssignsExist Then
            _LoadType = eLoadType.SpanLoadingMoments
        ElseIf _GravityAssignsExist Then
            _LoadType = eLoadType.GravityMultipliers
        ElseIf _TemperatureAssignsExist Then
            _LoadType = eLoadType.TemperatureValues
        ElseIf _TemperatureGradient22AssignsExist Then
            _LoadType = eLoadType.TemperatureGradient22Values
        ElseIf _TemperatureGradient33AssignsExist Then
            _LoadType = eLoadType.TemperatureGradient33Values
        ElseIf _DeformationAssignsExist Then
            _LoadType = eLoadType.DeformationLoads
        ElseIf _TargetForceAssignsExist Then
            _LoadType = eLoadType.TargetForces
        ElseIf _StrainAssignsExist Then
            _LoadType = eLoadType.StrainLoads
        ElseIf _SpanWaveLoadAssignsExist Then
            _LoadType = eLoadType.SpanWaveLoads
        ElseIf _OpenStructureWindAssignsExist Then
            _LoadType = eLoadType.OpenStructureWindLoads
        End If
        ' Only LoadType is notified here. The *Selected notifications are raised by
        ' LoadAssignsChanged after this returns.
        OnPropertyChanged(Function(obj As DisplayLoadAssignsFrameObjectsViewModel) obj.LoadType)
    End Sub

#End Region  ' Subroutines that update the form when modifying Load Assigns.

#Region " Unbind dialog box events here."

    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()

        ' A new delegate to the same method on the same instance compares equal to the one added
        ' in DoNewActions, so it removes that handler. These three RemoveHandler lines must mirror
        ' the AddHandler lines there.
        RemoveHandler Events.FrameLoadAssignsChanged, New Events.FrameLoadAssignsChangedEventHandler(AddressOf LoadAssignsChanged)
        RemoveHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        RemoveHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
    End Sub

#End Region  ' Unbind dialog box events here.

End Class
End Namespace
