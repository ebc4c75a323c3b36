' Lets the user choose which kind of load assigned to area elements to display, and for which load
' pattern. Depending on that kind, the user also picks a coordinate system, a contour direction, a
' pressure face or a strain component, and Apply sends these choices as integer codes through a
' display callback. Selections are copied to and from Shared fields, so a new instance starts from
' the last applied choices. Whenever load patterns, coordinate systems or load assigns change, or
' the view is activated, the option lists are rebuilt from callbacks. Each rebuild keeps the
' previous selection if it is still listed and otherwise falls back to a default.
' RemoveEventHandlers detaches the four model-event subscriptions that the constructor adds.
Option Explicit On

Imports ZENLELIX.Core.UI
Imports ZENLELIX.ZenvoTia

Namespace SAP2000UI
''' <summary>
''' Builds on ViewModelBaseDisplayElementLoadAssigns and overrides its Apply, SaveSharedData,
''' LoadAssignsChanged, LoadExists, UnitsWereChanged and RemoveEventHandlers hooks with the
''' area-element specific versions below.
''' </summary>
Public Class DisplayLoadAssignsAreaElementsViewModel
    Inherits ViewModelBaseDisplayElementLoadAssigns

    Public Sub New()
        MyBase.New(eViewAction.NotSpecified) 'Pass -1 to NOT launch the view modally at the end of this constructor
        DoNewActions()
    End Sub

    ''' <summary>
    ''' Both constructors call DoNewActions after the base constructor, so the view is built and
    ''' wired the same way whichever one is used.
    ''' </summary>
    Public Sub New(viewAction As eViewAction)
        MyBase.New(viewAction)
        DoNewActions()
    End Sub

    ''' <summary>
    ''' The order of steps matters here. The translated texts must exist before any list is built,
    ''' because they become list entries and are also the sentinels compared against later. The
    ''' saved selections are restored before the refresh calls, so each refresh can keep them when
    ''' they are still valid.
    ''' </summary>
    Private Sub DoNewActions()

        ' These two translated strings serve both as entries in the coordinate-system list and as
        ' markers. Apply and UpdateUniformLoadContourDirectionNameList compare the selected name
        ' with them to choose the special codes.
        _LocalText = GetTranslation("Area Local")
        _CurrentDisplaySystemText = GetTranslation("Current Display System")

        ' These two texts are not translated. They label faces -2 and -1 in the face list, and
        ' Apply maps them back to those codes with StrCompX.
        _TopText = "Top"
        _BottomText = "Bottom"

        ' Instance fields start from the Shared fields, which keep the last applied values across
        ' dialog instances.
        _LoadType = SavedLoadType
        _SelectedLoadPatternName = SavedSelectedLoadPatternName
        _SelectedCSysForUniformContoursName = SavedSelectedCSysForUniformContoursName
        _SelectedCSysForUniformValuesName = SavedSelectedCSysForUniformValuesName
        _SelectedCSysForGravityName = SavedSelectedCSysForGravityName
        _SelectedUniformLoadContourDirectionName = SavedSelectedUniformLoadContourDirectionName
        _SelectedSurfacePressureContourFaceName = SavedSelectedSurfacePressureContourFaceName
        _SelectedSurfacePressureValueFaceName = SavedSelectedSurfacePressureValueFaceName
        _SelectedStrainComponentName = SavedSelectedStrainComponentName

        ' Fills the strain list with all nine components as a starting point. LoadAssignsChanged
        ' later replaces it with only the components that the selected load pattern actually has.
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain11, False))
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain22, False))
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain12, False))
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain13, False))
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain23, False))
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain33, False))
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Curvature11, False))
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Curvature22, False))
        _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Curvature12, False))

        ' The view is created before the Activated handler is attached, because View is only
        ' available after creation. It may still be Nothing, which is why it is checked before
        ' use.
        CreateView(ViewEnum.DisplayLoadAssignsAreaElements, Nothing)

        ' These four subscriptions are the same ones RemoveEventHandlers detaches, so any handler
        ' added here must also be removed there.
        AddHandler Events.AreaLoadAssignsChanged, AddressOf LoadAssignsChanged
        AddHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        AddHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        AddHandler Events.AnalysisModelReadyChanged, AddressOf AnalysisModelReadyFlagWasChanged

        ' Load patterns are refreshed first, because LoadAssignsChanged looks up the index of the
        ' selected pattern. Coordinate systems come before load assigns so that the direction list
        ' is ready too.
        LoadPatternsChanged()
        CoordSystemsChanged()
        LoadAssignsChanged()

        If View IsNot Nothing Then
            AddHandler View.Activated, AddressOf FormActivated
        End If
        ' Calls the activation handler directly with empty arguments, so the object-exists flag
        ' and the button states are set once at construction even when no view exists.
        FormActivated(Nothing, Nothing)

    End Sub

#Region " View Properties "

#Region " Backing Fields "
    ''' <summary>
    ''' Holds the current selections and the option lists bound to the view. The lists are only
    ''' changed through the Update methods, which clear and refill them.
    ''' </summary>
    Private _LoadType As eLoadType
    Private _CSysNameList As List(Of String) = New List(Of String)
    Private _SelectedCSysForUniformContoursName As String
    Private _SelectedCSysForUniformValuesName As String
    Private _SelectedCSysForGravityName As String
    Private _UniformLoadContourDirectionNameList As List(Of String) = New List(Of String)
    Private _SelectedUniformLoadContourDirectionName As String
    Private _SurfacePressureFaceNameList As List(Of String) = New List(Of String)
    Private _SelectedSurfacePressureContourFaceName As String
    Private _SelectedSurfacePressureValueFaceName As String
    Private _StrainComponentNameList As List(Of String) = New List(Of String)
    Private _SelectedStrainComponentName As String

    ''' <summary>
    ''' Shared state that outlives any single dialog instance, and only SaveSharedData writes it. An
    ''' empty name means there is no preferred selection, and the Update methods then substitute
    ''' their defaults. The strain default is the Strain11 description, and the load type default is
    ''' UniformLoadValues.
    ''' </summary>
    Private Shared SavedLoadType As eLoadType = eLoadType.UniformLoadValues
    Private Shared SavedSelectedLoadPatternName As String = ""
    Private Shared SavedSelectedCSysForUniformContoursName As String = ""
    Private Shared SavedSelectedCSysForUniformValuesName As String = ""
    Private Shared SavedSelectedCSysForGravityName As String = ""
    Private Shared SavedSelectedUniformLoadContourDirectionName As String = ""
    Private Shared SavedSelectedSurfacePressureContourFaceName As String = ""
    Private Shared SavedSelectedSurfacePressureValueFaceName As String = ""
    Private Shared SavedSelectedStrainComponentName As String = cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain11, False)

    ''' <summary>
    ''' Label texts set once in DoNewActions. The Local and Current Display System texts are fixed
    ''' for the lifetime of the instance, so the comparisons against them stay consistent.
    ''' </summary>
    Private _AreaObjectsExist As Boolean
    Private _LocalText As String
    Private _CurrentDisplaySystemText As String
    Private _TopText As String
    Private _BottomText As String
#End Region

    ''' <summary>
    ''' Setting the type also raises change notices for the six derived *Selected properties,
    ''' because each of them is computed from _LoadType.
    ''' </summary>
    Public Property LoadType As eLoadType
        Get
            Return _LoadType
        End Get
        Set(ByVal value As eLoadType)
            _LoadType = value
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, eLoadType)(Function(obj) obj.LoadType))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.UniformContoursSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.UniformValuesSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.GravityMultipliersSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.SurfacePressureContoursSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.SurfacePressureValuesSelected))
            OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.StrainLoadsSelected))
        End Set
    End Property

    ''' <summary>
    ''' Each *AssignsExist flag is written only by LoadAssignsChanged, from the callback results for
    ''' the selected load pattern.
    ''' </summary>
    Private _UniformAssignsExist As Boolean
    Public ReadOnly Property UniformAssignsExist As Boolean
        Get
            Return _UniformAssignsExist
        End Get
    End Property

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

    Private _TemperatureGradient33AssignsExist As Boolean
    Public ReadOnly Property TemperatureGradient33AssignsExist As Boolean
        Get
            Return _TemperatureGradient33AssignsExist
        End Get
    End Property

    Private _StrainAssignsExist As Boolean
    Public ReadOnly Property StrainAssignsExist As Boolean
        Get
            Return _StrainAssignsExist
        End Get
    End Property

    Private _RotateAssignsExist As Boolean
    Public ReadOnly Property RotateAssignsExist As Boolean
        Get
            Return _RotateAssignsExist
        End Get
    End Property

    ''' <summary>
    ''' A type counts as selected only if it is chosen and its family of assignments exists. For
    ''' example, with _LoadType = UniformLoadContours and no uniform assigns this returns False, and
    ''' LoadAssignsChanged would then have reset the type.
    ''' </summary>
    Public ReadOnly Property UniformContoursSelected As Boolean
        Get
            Return _LoadType = eLoadType.UniformLoadContours AndAlso _UniformAssignsExist
        End Get
    End Property

    ''' <summary>
    ''' Shares the uniform flag with the contours case, because one flag covers uniform contours,
    ''' values and resultants.
    ''' </summary>
    Public ReadOnly Property UniformValuesSelected As Boolean
        Get
            Return _LoadType = eLoadType.UniformLoadValues AndAlso _UniformAssignsExist
        End Get
    End Property

    Public ReadOnly Property GravityMultipliersSelected As Boolean
        Get
            Return _LoadType = eLoadType.GravityMultipliers AndAlso _GravityAssignsExist
        End Get
    End Property

    ''' <summary>
    ''' The surface pressure contour and value cases both depend on the single surface pressure
    ''' flag.
    ''' </summary>
    Public ReadOnly Property SurfacePressureContoursSelected As Boolean
        Get
            Return _LoadType = eLoadType.SurfacePressureContours AndAlso _SurfacePressureAssignsExist
        End Get
    End Property

    Public ReadOnly Property SurfacePressureValuesSelected As Boolean
        Get
            Return _LoadType = eLoadType.SurfacePressureValues AndAlso _SurfacePressureAssignsExist
        End Get
    End Property

    Public ReadOnly Property StrainLoadsSelected As Boolean
        Get
            Return _LoadType = eLoadType.StrainLoads AndAlso _StrainAssignsExist
        End Get
    End Property

    ''' <summary>
    ''' Returns a new copy on every read, so the view cannot change the internal list. Each change
    ''' notification also yields a distinct list object.
    ''' </summary>
    Public ReadOnly Property CSysNameList As List(Of String)
        Get
            Dim myCSysNameList As New List(Of String)
            For I As Integer = 0 To _CSysNameList.Count - 1
                myCSysNameList.Add(_CSysNameList(I))
            Next I
            Return myCSysNameList
        End Get
    End Property

    ''' <summary>
    ''' Changing the contour coordinate system rebuilds the direction list, because the directions
    ''' offered depend on the system: Local 1, 2 and 3 for local, or X, Y and Z plus Gravity only
    ''' for global. The current direction is passed in so it survives when it is still offered.
    ''' </summary>
    Public Property SelectedCSysForUniformContoursName As String
        Get
            Return _SelectedCSysForUniformContoursName
        End Get
        Set(ByVal value As String)
            _SelectedCSysForUniformContoursName = value
            UpdateUniformLoadContourDirectionNameList(_SelectedUniformLoadContourDirectionName)
        End Set
    End Property

    ''' <summary>
    ''' This setter and the following plain ones only store the value without raising change
    ''' notices. SaveSharedData picks the value up when Apply runs.
    ''' </summary>
    Public Property SelectedCSysForUniformValuesName As String
        Get
            Return _SelectedCSysForUniformValuesName
        End Get
        Set(ByVal value As String)
            _SelectedCSysForUniformValuesName = value
        End Set
    End Property

    Public Property SelectedCSysForGravityName As String
        Get
            Return _SelectedCSysForGravityName
        End Get
        Set(ByVal value As String)
            _SelectedCSysForGravityName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a copy for the same reason as CSysNameList. The contents are set only by
    ''' UpdateUniformLoadContourDirectionNameList.
    ''' </summary>
    Public ReadOnly Property UniformLoadContourDirectionNameList As List(Of String)
        Get
            Dim myUniformLoadContourDirectionNameList As New List(Of String)
            For I As Integer = 0 To _UniformLoadContourDirectionNameList.Count - 1
                myUniformLoadContourDirectionNameList.Add(_UniformLoadContourDirectionNameList(I))
            Next I
            Return myUniformLoadContourDirectionNameList
        End Get
    End Property

    Public Property SelectedUniformLoadContourDirectionName As String
        Get
            Return _SelectedUniformLoadContourDirectionName
        End Get
        Set(ByVal value As String)
            _SelectedUniformLoadContourDirectionName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a copy of the face names. Each entry is the Top or Bottom text or a layer number
    ''' written as text.
    ''' </summary>
    Public ReadOnly Property SurfacePressureFaceNameList As List(Of String)
        Get
            Dim mySurfacePressureFaceNameList As New List(Of String)
            For I As Integer = 0 To _SurfacePressureFaceNameList.Count - 1
                mySurfacePressureFaceNameList.Add(_SurfacePressureFaceNameList(I))
            Next I
            Return mySurfacePressureFaceNameList
        End Get
    End Property

    Public Property SelectedSurfacePressureContourFaceName As String
        Get
            Return _SelectedSurfacePressureContourFaceName
        End Get
        Set(ByVal value As String)
            _SelectedSurfacePressureContourFaceName = value
        End Set
    End Property

    Public Property SelectedSurfacePressureValueFaceName As String
        Get
            Return _SelectedSurfacePressureValueFaceName
        End Get
        Set(ByVal value As String)
            _SelectedSurfacePressureValueFaceName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns a copy. After the first refresh it holds only the components that the selected
    ''' pattern has, in the fixed order used by UpdateStrainComponentNameList.
    ''' </summary>
    Public ReadOnly Property StrainComponentNameList As List(Of String)
        Get
            Dim myStrainComponentNameList As New List(Of String)
            For I As Integer = 0 To _StrainComponentNameList.Count - 1
                myStrainComponentNameList.Add(_StrainComponentNameList(I))
            Next I
            Return myStrainComponentNameList
        End Get
    End Property

    Public Property SelectedStrainComponentName As String
        Get
            Return _SelectedStrainComponentName
        End Get
        Set(ByVal value As String)
            _SelectedStrainComponentName = value
        End Set
    End Property

#End Region 'View Properties

#Region " Routines "

    ''' <summary>
    ''' Runs on every activation of the view, because patterns, coordinate systems or assignments
    ''' may have changed while the dialog was inactive. It then refreshes the Apply and OK button
    ''' states.
    ''' </summary>
    Private Sub FormActivated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'handles View.Activated

        _ObjectsExist = CallBackDefinitions.GetAreaObjectsExist()
        LoadPatternsChanged()
        CoordSystemsChanged()
        LoadAssignsChanged()

        UpdateApply()
        UpdateOK()
    End Sub

    ''' <summary>
    ''' Validation is skipped when no view exists. SaveSharedData runs before anything is read, so
    ''' every code below is derived from the Saved* fields. The values sent are therefore exactly
    ''' the ones a new instance will restore.
    ''' </summary>
    Protected Overrides Sub Apply(Optional ByVal fromOK As Boolean = False)

        If _View Is Nothing OrElse ValidateView(_View) Then

            If OKToDisplayElementModelItem(False) Then
                SaveSharedData()

                'Load Pattern
                Dim lpIdx As Integer = CallBackDefinitions.GetIndex("LoadPatternE", SAPData.NumberLoadPatternEs, SavedSelectedLoadPatternName)

                'Coord sys
                Dim myCSysForLoadsName As String = ""
                ' Only the uniform and gravity types carry a coordinate system. For all other
                ' types the name stays empty, matches neither special text, and goes through the
                ' index lookup.
                Select Case SavedLoadType
                    Case eLoadType.UniformLoadContours
                        myCSysForLoadsName = SavedSelectedCSysForUniformContoursName
                    Case eLoadType.UniformLoadValues
                        myCSysForLoadsName = SavedSelectedCSysForUniformValuesName
                    Case eLoadType.GravityMultipliers
                        myCSysForLoadsName = SavedSelectedCSysForGravityName
                End Select

                ' Coordinate-system codes: -1 when the Local text is chosen, -2 for the Current
                ' Display System text, and otherwise the index that GetIndex returns for the name.
                Dim cSysID As Integer = 1 'global
                If myCSysForLoadsName = _LocalText Then
                    cSysID = -1
                ElseIf myCSysForLoadsName = _CurrentDisplaySystemText Then
                    cSysID = -2
                Else
                    cSysID = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, myCSysForLoadsName)
                End If

                'Uniform load direction
                Dim udirID As Integer = 10 'gravity
                ' The direction code stays 10, the Gravity member of
                ' eAreaUniformLoadContourDirection, unless the type is uniform contours. In that
                ' case the saved description is converted back to its enum value, for example "Z"
                ' becomes 6 and "Local 3" becomes 3.
                If SavedLoadType = eLoadType.UniformLoadContours Then
                    udirID = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eAreaUniformLoadContourDirection), SavedSelectedUniformLoadContourDirectionName, False)
                End If

                'Pressure face
                Dim myFaceName As String = ""
                Select Case SavedLoadType
                    Case eLoadType.SurfacePressureContours
                        myFaceName = SavedSelectedSurfacePressureContourFaceName
                    Case eLoadType.SurfacePressureValues
                        myFaceName = SavedSelectedSurfacePressureValueFaceName
                End Select
                ' Face codes mirror the mapping in UpdateSurfacePressureFaceNameList: the Top text
                ' gives -2, the Bottom text gives -1, and any other name is a layer number parsed
                ' with CInt, for example "3" gives 3. Only the two surface pressure types set a
                ' face name.
                Dim FaceID As Integer = -2 'top face
                If myFaceName <> "" Then
                    If StrCompX(_TopText, myFaceName) Then
                        FaceID = -2
                    ElseIf StrCompX(_BottomText, myFaceName) Then
                        FaceID = -1
                    Else 'Specific layer number
                        FaceID = CInt(myFaceName)
                    End If
                End If

                'Strain component
                Dim compID As Integer = 1 'eAreaStrainComponent.Strain11
                ' When a strain name is stored, its description is converted back to the enum
                ' value, for example "Curvature11" becomes 7. The six codes computed here are then
                ' passed to the display callback together with the load type and the pattern
                ' index.
                If SavedSelectedStrainComponentName IsNot Nothing Then
                    compID = cEnumTypeConverter.GetEnumIntegerValueFromDescription(GetType(eAreaStrainComponent), SavedSelectedStrainComponentName, False)
                End If

                'Call the interface
                CallBackDefinitions.DisplayLoadAssignsAreaElements.Invoke(SavedLoadType, lpIdx, cSysID, udirID, FaceID, compID)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Copies all nine current selections into the Shared fields. This is the only place those
    ''' fields change, so selections edited without Apply are not remembered.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()

        SavedLoadType = _LoadType
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedCSysForUniformContoursName = _SelectedCSysForUniformContoursName
        SavedSelectedCSysForUniformValuesName = _SelectedCSysForUniformValuesName
        SavedSelectedCSysForGravityName = _SelectedCSysForGravityName
        SavedSelectedUniformLoadContourDirectionName = _SelectedUniformLoadContourDirectionName
        SavedSelectedSurfacePressureContourFaceName = _SelectedSurfacePressureContourFaceName
        SavedSelectedSurfacePressureValueFaceName = _SelectedSurfacePressureValueFaceName
        SavedSelectedStrainComponentName = _SelectedStrainComponentName

    End Sub

    Protected Overrides Sub UnitsWereChanged()
        'The combobox of values to select for load displays doesn't change with units
    End Sub

    ''' <summary>
    ''' Queries the eight existence flags for the selected pattern through ByRef outputs, with the
    ''' locals starting as False. It then resets the load type if the current one has no assignments
    ''' and rebuilds the strain and face lists. Finally it raises change notices and refreshes the
    ''' buttons.
    ''' </summary>
    Protected Overrides Sub LoadAssignsChanged()

        Dim lpIdx As Integer = CallBackDefinitions.GetIndex("LoadPatternE", SAPData.NumberLoadPatternEs, _SelectedLoadPatternName)
        Dim UniformExists As Boolean = False 'include uniform contours/values/resultants
        Dim GravityExists As Boolean = False
        Dim SurfacePressureExists As Boolean = False
        Dim PorePressureExists As Boolean = False
        Dim TemperatureExists As Boolean = False
        Dim TemperatureGradient33Exists As Boolean = False
        Dim StrainExists As Boolean = False
        Dim RotateExists As Boolean = False
        CallBackDefinitions.GetAreaElementLoadAssignsExist(lpIdx, UniformExists, GravityExists, SurfacePressureExists, PorePressureExists, _
                                       TemperatureExists, TemperatureGradient33Exists, _
                                       StrainExists, RotateExists)

        _UniformAssignsExist = UniformExists
        _GravityAssignsExist = GravityExists
        _SurfacePressureAssignsExist = SurfacePressureExists
        _PorePressureAssignsExist = PorePressureExists
        _TemperatureAssignsExist = TemperatureExists
        _TemperatureGradient33AssignsExist = TemperatureGradient33Exists
        _StrainAssignsExist = StrainExists
        _RotateAssignsExist = RotateExists

        ' Each branch pairs a load type with its family flag, for example all three uniform types
        ' with the uniform flag. If the chosen type has nothing to display, a type that does is
        ' picked. For example, SurfacePressureValues with only gravity assigns becomes
        ' GravityMultipliers.
        If _LoadType = eLoadType.UniformLoadContours AndAlso Not _UniformAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.UniformLoadValues AndAlso Not _UniformAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.UniformLoadResultants AndAlso Not _UniformAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.GravityMultipliers AndAlso Not _GravityAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.SurfacePressureContours AndAlso Not _SurfacePressureAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.SurfacePressureValues AndAlso Not _SurfacePressureAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.PorePressureContours AndAlso Not _PorePressureAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.PorePressureValues AndAlso Not _PorePressureAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureContours AndAlso Not _TemperatureAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureValues AndAlso Not _TemperatureAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureGradient33Contours AndAlso Not _TemperatureGradient33AssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.TemperatureGradient33Values AndAlso Not _TemperatureGradient33AssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.StrainLoads AndAlso Not _StrainAssignsExist Then
            ResetToDefaultAssignmentType()
        ElseIf _LoadType = eLoadType.RotateLoads AndAlso Not _RotateAssignsExist Then
            ResetToDefaultAssignmentType()
        End If

        ' The lists are rebuilt after the flags for the same pattern are set. The current
        ' selections are passed in so they are kept whenever they are still listed.
        UpdateStrainComponentNameList(_SelectedStrainComponentName)
        UpdateSurfacePressureFaceNameList(_SelectedSurfacePressureContourFaceName, _SelectedSurfacePressureValueFaceName)

        ' Notices are raised only after every flag and the type are final. The *Selected
        ' properties depend on both, so raising them earlier could show a mixed state.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.UniformAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.GravityAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.SurfacePressureAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.PorePressureAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.TemperatureAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.TemperatureGradient33AssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.StrainAssignsExist))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.RotateAssignsExist))

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.UniformContoursSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.UniformValuesSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.GravityMultipliersSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.SurfacePressureContoursSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.SurfacePressureValuesSelected))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, Boolean)(Function(obj) obj.StrainLoadsSelected))

        ' Refreshes the Apply and OK button states now that the existence flags have changed.
        UpdateApply()
        UpdateOK()

    End Sub

    ''' <summary>
    ''' Returns True as soon as any one of the eight assignment families exists for the selected
    ''' pattern, and False when none exist. The order of the checks does not change the result.
    ''' </summary>
    Protected Overrides Function LoadExists() As Boolean
        If _UniformAssignsExist Then
            Return True
        ElseIf _GravityAssignsExist Then
            Return True
        ElseIf _SurfacePressureAssignsExist Then
            Return True
        ElseIf _PorePressureAssignsExist Then
            Return True
        ElseIf _TemperatureAssignsExist Then
            Return True
        ElseIf _TemperatureGradient33AssignsExist Then
            Return True
        ElseIf _StrainAssignsExist Then
            Return True
        ElseIf _RotateAssignsExist Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Passes the three current selections as the preferred names, so they survive a rebuild when
    ''' their systems still exist.
    ''' </summary>
    Private Sub CoordSystemsChanged()
        UpdateCSysNameList(_SelectedCSysForUniformContoursName, _SelectedCSysForUniformValuesName, _SelectedCSysForGravityName)
    End Sub

    ''' <summary>
    ''' Builds the list from the two special texts plus every coordinate system marked alive,
    ''' indexed from 1, and then sorts it. Each preferred name that is no longer listed, such as a
    ''' deleted system, falls back to the Current Display System text.
    ''' </summary>
    Private Sub UpdateCSysNameList(Optional ByVal desiredSelectedNameForUniformContours As String = "", Optional ByVal desiredSelectedNameForUniformValues As String = "", Optional ByVal desiredSelectedNameForGravity As String = "")
        Dim I As Integer
        _CSysNameList.Clear()
        ' Reloads the coordinate-system count and array before reading them, so the loop below
        ' sees the current model.
        CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)
        _CSysNameList.Add(_LocalText)
        _CSysNameList.Add(_CurrentDisplaySystemText)
        For I = 1 To SAPData.NumberCoordSystems
            If SAPData.CoordSystem(I).alive Then
                _CSysNameList.Add(SAPData.CoordSystem(I).csname)
            End If
        Next I
        fFormBaseZero.SortListBoxLabels(_CSysNameList)

        If _CSysNameList.Count > 0 Then
            If desiredSelectedNameForUniformContours <> "" AndAlso _CSysNameList.Contains(desiredSelectedNameForUniformContours) Then
                _SelectedCSysForUniformContoursName = desiredSelectedNameForUniformContours
            Else
                _SelectedCSysForUniformContoursName = _CurrentDisplaySystemText
            End If
            If desiredSelectedNameForUniformValues <> "" AndAlso _CSysNameList.Contains(desiredSelectedNameForUniformValues) Then
                _SelectedCSysForUniformValuesName = desiredSelectedNameForUniformValues
            Else
                _SelectedCSysForUniformValuesName = _CurrentDisplaySystemText
            End If
            If desiredSelectedNameForGravity <> "" AndAlso _CSysNameList.Contains(desiredSelectedNameForGravity) Then
                _SelectedCSysForGravityName = desiredSelectedNameForGravity
            Else
                _SelectedCSysForGravityName = _CurrentDisplaySystemText
            End If
        Else
            _SelectedCSysForUniformContoursName = Nothing
            _SelectedCSysForUniformValuesName = Nothing
            _SelectedCSysForGravityName = Nothing
        End If

        ' Notices for the selections are raised along with the list notice, so the bound selectors
        ' show the rebuilt list and the chosen entries.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, String)(Function(obj) obj.SelectedCSysForUniformContoursName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, String)(Function(obj) obj.SelectedCSysForUniformValuesName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, String)(Function(obj) obj.SelectedCSysForGravityName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, List(Of String))(Function(obj) obj.CSysNameList))

        ' The contour system may have changed above, so the direction list is rebuilt to match it.
        UpdateUniformLoadContourDirectionNameList(_SelectedUniformLoadContourDirectionName)
    End Sub

    ''' <summary>
    ''' Resolves the contour coordinate system to an index first. Local gives -1, Current Display
    ''' System asks GetPresentCoordSystem for the index, and any other name goes through GetIndex.
    ''' The index then decides which directions are offered and which one is the default.
    ''' </summary>
    Private Sub UpdateUniformLoadContourDirectionNameList(Optional ByVal desiredSelectedName As String = "")

        _UniformLoadContourDirectionNameList.Clear()

        'First determine our name list
        Dim cSysIdx As Integer = 1 'global
        If StrCompX(_SelectedCSysForUniformContoursName, _LocalText) Then
            cSysIdx = -1 'local
        ElseIf StrCompX(_SelectedCSysForUniformContoursName, _CurrentDisplaySystemText) Then
            ' Because the present system is resolved to its real index, Gravity is offered
            ' whenever the display system is the global one (index 1).
            CallBackDefinitions.GetPresentCoordSystem(cSysIdx)
        Else
            cSysIdx = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, _SelectedCSysForUniformContoursName)
        End If

        ' Local systems offer only the three local axes. Every other system offers X, Y and Z, and
        ' only index 1 adds Gravity.
        If cSysIdx = -1 Then 'local
            _UniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Local1, False))
            _UniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Local2, False))
            _UniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Local3, False))
        Else
            _UniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.X, False))
            _UniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Y, False))
            _UniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Z, False))
            If cSysIdx = 1 Then 'global
                _UniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Gravity, False))
            End If
        End If

        'Next select the name in the name list
        If _UniformLoadContourDirectionNameList.Count > 0 Then
            ' If the preferred direction is not in the new list, a default is used: Local 3 for
            ' local, Gravity for global, and Z otherwise. For example, moving from Global with
            ' Gravity selected to a system with index 3 gives the list X, Y, Z and selects Z.
            If desiredSelectedName <> "" AndAlso _UniformLoadContourDirectionNameList.Contains(desiredSelectedName) Then
                _SelectedUniformLoadContourDirectionName = desiredSelectedName
            Else
                If cSysIdx = -1 Then 'local
                    'Select the local 3 axis
                    _SelectedUniformLoadContourDirectionName = cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Local3, False)
                ElseIf cSysIdx = 1 Then 'global
                    'Select gravity
                    _SelectedUniformLoadContourDirectionName = cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Gravity, False)
                Else
                    'Select the z axis
                    _SelectedUniformLoadContourDirectionName = cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Z, False)
                End If
            End If
        Else
            ' Clearing the selection keeps it consistent with an empty list.
            _SelectedUniformLoadContourDirectionName = Nothing
        End If
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, String)(Function(obj) obj.SelectedUniformLoadContourDirectionName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, List(Of String))(Function(obj) obj.UniformLoadContourDirectionNameList))

    End Sub

    ''' <summary>
    ''' Rebuilds the strain list from the components that the callback reports for the selected
    ''' pattern. The fixed order of the If lines sets the order of the list, whatever order the
    ''' callback returns.
    ''' </summary>
    Private Sub UpdateStrainComponentNameList(Optional ByVal desiredSelectedName As String = "")

        'First determine our name list
        _StrainComponentNameList.Clear()
        Dim lpIdx As Integer = CallBackDefinitions.GetIndex("LoadPatternE", SAPData.NumberLoadPatternEs, _SelectedLoadPatternName)
        Dim AreaStrainComponents As List(Of DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent)
        AreaStrainComponents = Nothing
        ' Membership is tested against DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent
        ' members, while the text added comes from this class's enum member with the same name.
        CallBackDefinitions.GetAreaStrainComponents(lpIdx, AreaStrainComponents)

        If AreaStrainComponents.Contains(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Strain11) Then _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain11, False))
        If AreaStrainComponents.Contains(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Strain22) Then _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain22, False))
        If AreaStrainComponents.Contains(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Strain12) Then _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain12, False))
        If AreaStrainComponents.Contains(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Strain13) Then _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain13, False))
        If AreaStrainComponents.Contains(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Strain23) Then _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain23, False))
        If AreaStrainComponents.Contains(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Strain33) Then _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Strain33, False))
        If AreaStrainComponents.Contains(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Curvature11) Then _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Curvature11, False))
        If AreaStrainComponents.Contains(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Curvature22) Then _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Curvature22, False))
        If AreaStrainComponents.Contains(DisplayLoadAssignsAreaObjectsViewModel.eAreaStrainComponent.Curvature12) Then _StrainComponentNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaStrainComponent.Curvature12, False))

        'Next select the name in the name list
        If _StrainComponentNameList.Count > 0 Then
            ' Keeps the preferred component when it is still offered, and otherwise takes the
            ' first entry. With no components the selection becomes Nothing, and Apply then leaves
            ' the component code at its default of 1.
            If desiredSelectedName <> "" AndAlso _StrainComponentNameList.Contains(desiredSelectedName) Then
                _SelectedStrainComponentName = desiredSelectedName
            Else
                'Select the first name in the list
                _SelectedStrainComponentName = _StrainComponentNameList(0)
            End If
        Else
            _SelectedStrainComponentName = Nothing
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, String)(Function(obj) obj.SelectedStrainComponentName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, List(Of String))(Function(obj) obj.StrainComponentNameList))

    End Sub

    ''' <summary>
    ''' Builds one face list that both surface pressure selectors share, and then chooses each
    ''' selection independently. A preferred face that is no longer present falls back to the first
    ''' entry.
    ''' </summary>
    Private Sub UpdateSurfacePressureFaceNameList(Optional ByVal desiredSelectedNameForContours As String = "", Optional ByVal desiredSelectedNameForValues As String = "")

        'First determine our name list
        _SurfacePressureFaceNameList.Clear()
        Dim lpIdx As Integer = CallBackDefinitions.GetIndex("LoadPatternE", SAPData.NumberLoadPatternEs, _SelectedLoadPatternName)
        Dim myAreaSurfacePressureFaces As List(Of Integer)
        myAreaSurfacePressureFaces = Nothing
        CallBackDefinitions.GetAreaSurfacePressureFaces(lpIdx, myAreaSurfacePressureFaces)
        Dim I As Integer
        ' Face codes -2 and -1 become the Top and Bottom texts, and any other code is a layer
        ' number added as its text form, which Apply parses back with CInt.
        For I = 0 To myAreaSurfacePressureFaces.Count - 1
            If myAreaSurfacePressureFaces(I) = -2 Then
                _SurfacePressureFaceNameList.Add(_TopText)
            ElseIf myAreaSurfacePressureFaces(I) = -1 Then
                _SurfacePressureFaceNameList.Add(_BottomText)
            Else
                _SurfacePressureFaceNameList.Add(myAreaSurfacePressureFaces(I))
            End If
        Next I

        'Next select the name in the name list
        If _SurfacePressureFaceNameList.Count > 0 Then
            If desiredSelectedNameForContours <> "" AndAlso _SurfacePressureFaceNameList.Contains(desiredSelectedNameForContours) Then
                _SelectedSurfacePressureContourFaceName = desiredSelectedNameForContours
            Else
                'Select the first face in the list
                _SelectedSurfacePressureContourFaceName = _SurfacePressureFaceNameList(0)
            End If
            If desiredSelectedNameForValues <> "" AndAlso _SurfacePressureFaceNameList.Contains(desiredSelectedNameForValues) Then
                _SelectedSurfacePressureValueFaceName = desiredSelectedNameForValues
            Else
                'Select the first face in the list
                _SelectedSurfacePressureValueFaceName = _SurfacePressureFaceNameList(0)
            End If
        Else
            _SelectedSurfacePressureContourFaceName = Nothing
            _SelectedSurfacePressureValueFaceName = Nothing
        End If

        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, String)(Function(obj) obj.SelectedSurfacePressureContourFaceName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, String)(Function(obj) obj.SelectedSurfacePressureValueFaceName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, List(Of String))(Function(obj) obj.SurfacePressureFaceNameList))

    End Sub

    ''' <summary>
    ''' Picks the first family that has assignments, in this order: uniform, gravity, surface
    ''' pressure, pore pressure, temperature, temperature gradient, strain, rotate. The Values
    ''' variant is used where contours and values both exist. If no family exists, _LoadType keeps
    ''' its value.
    ''' </summary>
    Private Sub ResetToDefaultAssignmentType()

        If _UniformAssignsExist Then
            _LoadType = eLoadType.UniformLoadValues
        ElseIf _GravityAssignsExist Then
            _LoadType = eLoadType.GravityMultipliers
        ElseIf _SurfacePressureAssignsExist Then
            _LoadType = eLoadType.SurfacePressureValues
        ElseIf _PorePressureAssignsExist Then
            _LoadType = eLoadType.PorePressureValues
        ElseIf _TemperatureAssignsExist Then
            _LoadType = eLoadType.TemperatureValues
        ElseIf _TemperatureGradient33AssignsExist Then
            _LoadType = eLoadType.TemperatureGradient33Values
        ElseIf _StrainAssignsExist Then
            _LoadType = eLoadType.StrainLoads
        ElseIf _RotateAssignsExist Then
            _LoadType = eLoadType.RotateLoads
        End If

        ' Only the LoadType notice is raised here. LoadAssignsChanged raises the dependent
        ' *Selected notices after all its updates.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadAssignsAreaElementsViewModel, eLoadType)(Function(obj) obj.LoadType))

    End Sub

#End Region

#Region " Overrides "

    ''' <summary>
    ''' Detaches the four model-event handlers that DoNewActions attached, after the base class has
    ''' removed its own.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        RemoveHandler Events.AreaLoadAssignsChanged, AddressOf LoadAssignsChanged
        RemoveHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        RemoveHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        RemoveHandler Events.AnalysisModelReadyChanged, AddressOf AnalysisModelReadyFlagWasChanged
    End Sub

#End Region

#Region " Enums "

    ''' <summary>
    ''' Apply sends these numeric values to the display callback unchanged, so renumbering a member
    ''' changes what is displayed. The values 4 to 6 are not used by any member.
    ''' </summary>
    Public Enum eLoadType
        <cDescriptionAttribute("Uniform Load Contours")> UniformLoadContours = 1
        <cDescriptionAttribute("Uniform Load Values")> UniformLoadValues = 2
        <cDescriptionAttribute("Uniform Load Resultants")> UniformLoadResultants = 3
        <cDescriptionAttribute("Gravity Multipliers")> GravityMultipliers = 7  'this value is fixed
        <cDescriptionAttribute("Surface Pressure Contours")> SurfacePressureContours = 8  'this value is fixed
        <cDescriptionAttribute("Surface Pressure Values")> SurfacePressureValues = 9  'this value is fixed
        <cDescriptionAttribute("Pore Pressure Contours")> PorePressureContours = 10  'this value is fixed
        <cDescriptionAttribute("Pore Pressure Values")> PorePressureValues = 11  'this value is fixed
        <cDescriptionAttribute("Temperature Contours")> TemperatureContours = 12  'this value is fixed
        <cDescriptionAttribute("Temperature Values")> TemperatureValues = 13  'this value is fixed
        <cDescriptionAttribute("Temperature Gradient 3-3 Contours")> TemperatureGradient33Contours = 14  'this value is fixed
        <cDescriptionAttribute("Temperature Gradient 3-3 Values")> TemperatureGradient33Values = 15  'this value is fixed
        <cDescriptionAttribute("Strain Loads")> StrainLoads = 16  'this value is fixed
        <cDescriptionAttribute("Rotate Loads")> RotateLoads = 17  'this value is fixed
    End Enum

    ''' <summary>
    ''' Apply sends these values as the direction code. The value 10 is both the Gravity member and
    ''' Apply's default when the type is not uniform contours.
    ''' </summary>
    Public Enum eAreaUniformLoadContourDirection
        <cDescriptionAttribute("Local 1")> Local1 = 1
        <cDescriptionAttribute("Local 2")> Local2 = 2
        <cDescriptionAttribute("Local 3")> Local3 = 3
        <cDescriptionAttribute("X")> X = 4
        <cDescriptionAttribute("Y")> Y = 5
        <cDescriptionAttribute("Z")> Z = 6
        <cDescriptionAttribute("Gravity")> Gravity = 10
    End Enum

    ''' <summary>
    ''' The numbers do not follow the declaration order, for example Strain13 is 13 and Curvature11
    ''' is 7. Apply sends the number, while the order of the list comes from
    ''' UpdateStrainComponentNameList.
    ''' </summary>
    Public Enum eAreaStrainComponent
        <cDescriptionAttribute("Strain11")> Strain11 = 1
        <cDescriptionAttribute("Strain22")> Strain22 = 2
        <cDescriptionAttribute("Strain12")> Strain12 = 3
        <cDescriptionAttribute("Strain13")> Strain13 = 13
        <cDescriptionAttribute("Strain23")> Strain23 = 14
        <cDescriptionAttribute("Strain33 (not for shells)")> Strain33 = 15
        <cDescriptionAttribute("Curvature11")> Curvature11 = 7
        <cDescriptionAttribute("Curvature22")> Curvature22 = 8
        <cDescriptionAttribute("Curvature12")> Curvature12 = 9
    End Enum

    ''' <summary>
    ''' The description attribute used on the enums above. It reports this view model's type through
    ''' MyType to its base attribute class.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType() As Type
            Get
                Return GetType(DisplayLoadAssignsAreaElementsViewModel)
            End Get
        End Property
    End Class

#End Region 'Enums

#Region " Interface Properties "

    ''' <summary>
    ''' The translation key for this dialog. The txt* properties below supply translated label texts
    ''' to the view through GetTranslation.
    ''' </summary>
    Public Overrides ReadOnly Property TranslationKey() As String
        Get
            Return "DisplayLoadAssignsAreaElements"
        End Get
    End Property
    Public ReadOnly Property txtDisplayLoadAssignsAreaElements() As String
        Get
            Return GetTranslation("Display Load Assigns - Area Elements")
        End Get
    End Property
    Public ReadOnly Property txtUniformLoadContours() As String
        Get
            Return GetTranslation("Uniform Load Contours")
        End Get
    End Property
    Public ReadOnly Property txtDirection As String
        Get
            Return GetTranslation("Direction")
        End Get
    End Property
    Public ReadOnly Property txtUniformLoadValues() As String
        Get
            Return GetTranslation("Uniform Load Values")
        End Get
    End Property
    Public ReadOnly Property txtUniformLoadResultants() As String
        Get
            Return GetTranslation("Uniform Load Resultants")
        End Get
    End Property
    Public ReadOnly Property txtGravityMultipliers() As String
        Get
            Return GetTranslation("Gravity Multipliers")
        End Get
    End Property
    Public ReadOnly Property txtSurfacePressureContours() As String
        Get
            Return GetTranslation("Surface Pressure Contours")
        End Get
    End Property
    Public ReadOnly Property txtFace As String
        Get
            Return GetTranslation("Face")
        End Get
    End Property
    Public ReadOnly Property txtSurfacePressureValues() As String
        Get
            Return GetTranslation("Surface Pressure Values")
        End Get
    End Property
    Public ReadOnly Property txtPorePressureContours() As String
        Get
            Return GetTranslation("Pore Pressure Contours")
        End Get
    End Property
    Public ReadOnly Property txtPorePressureValues() As String
        Get
            Return GetTranslation("Pore Pressure Values")
        End Get
    End Property
    Public ReadOnly Property txtTemperatureContours() As String
        Get
            Return GetTranslation("Temperature Contours")
        End Get
    End Property
    Public ReadOnly Property txtTemperatureValues() As String
        Get
            Return GetTranslation("Temperature Values")
        End Get
    End Property
    Public ReadOnly Property txtTemperatureGradient33Contours() As String
        Get
            Return GetTranslation("Temperature Gradient 3-3 Contours")
        End Get
    End Property
    Public ReadOnly Property txtTemperatureGradient33Values() As String
        Get
            Return GetTranslation("Temperature Gradient 3-3 Values")
        End Get
    End Property
    Public ReadOnly Property txtStrainLoads() As String
        Get
            Return GetTranslation("Strain Loads")
        End Get
    End Property
    Public ReadOnly Property txtComponent As String
        Get
            Return GetTranslation("Component")
        End Get
    End Property
    Public ReadOnly Property txtRotateLoads() As String
        Get
            Return GetTranslation("Rotate Loads")
        End Get
    End Property
    ''' <summary>
    ''' The fixed help topics reported for this dialog, one for each help system.
    ''' </summary>
    Public Overrides ReadOnly Property SAP2000HelpTopic() As eSAP2000HelpTopic
        Get
            Return eSAP2000HelpTopic.DA300006
        End Get
    End Property
    Public Overrides ReadOnly Property ZENLELIXBridgeHelpTopic() As eZENLELIXBridgeHelpTopic
        Get
            Return eZENLELIXBridgeHelpTopic.DispAreaLoads
        End Get
    End Property
#End Region 'Interface Properties

End Class
End Namespace
