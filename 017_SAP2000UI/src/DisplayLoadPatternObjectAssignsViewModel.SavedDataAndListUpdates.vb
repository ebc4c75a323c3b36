' Saves the dialog's current selections and display switches into Saved* fields, and rebuilds the
' option lists behind its pickers: load patterns, coordinate systems, groups, two area
' contour-direction lists and area surface faces. Each Update*List method clears its list,
' refreshes or queries model data through CallBackDefinitions, and refills the list. It then keeps
' the requested name if it is still in the list, or else picks a default. It writes the backing
' field directly and raises change notifications for the selected name and then the list. The
' contour-direction lists read _SelectedCSysName, so UpdateCSysNameList settles that selection
' before it rebuilds them. The file also detaches the model-change handlers and defines
' fixed-enablement commands, the enums whose cDescription texts fill the direction lists, and the
' attribute that carries those texts.
Option Explicit On
Option Strict On

Imports ZENLELIX.ZenvoTia
Imports ZENLELIX.Core.UI
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls

Namespace SAP2000UI
Partial Public Class DisplayLoadPatternObjectAssignsViewModel
    Inherits ViewModelBaseDisplay

    ''' <summary>
    ''' Copies every backing field, not its public property, into the matching Saved* field, so no
    ''' property setter logic or change notification runs while saving. A field added to the dialog
    ''' needs its own line here, or its state is not kept.
    ''' </summary>
    Protected Overrides Sub SaveSharedData()
        SavedSelectedLoadPatternName = _SelectedLoadPatternName
        SavedSelectedCSysName = _SelectedCSysName
        SavedSelectedGroupName = _SelectedGroupName
        SavedSelectedFrameStrainComponentName = _SelectedFrameStrainComponentName 'Frame
        SavedSelectedAreaUniformLoadContourDirectionName = _SelectedAreaUniformLoadContourDirectionName 'Area 
        SavedSelectedAreaUniformToFrameDistributionName = _SelectedAreaUniformToFrameDistributionName 'Area 
        SavedSelectedAreaUniformToFrameContourDirectionName = _SelectedAreaUniformToFrameContourDirectionName 'Area 
        SavedSelectedAreaSurfaceLoadFaceName = _SelectedAreaSurfaceLoadFaceName 'Area 
        SavedSelectedAreaStrainComponentName = _SelectedAreaStrainComponentName 'Area 
        SavedSelectedAreaWindPressureCoefficientSurfaceName = _SelectedAreaWindPressureCoefficientSurfaceName 'Area 
        SavedSelectedSolidSurfacePressureValueFaceName = _SelectedSolidSurfacePressureValueFaceName 'Solid 
        SavedSelectedSolidStrainComponentName = _SelectedSolidStrainComponentName 'Solid
        SavedDisplayLoadsOnTheseObjects = _DisplayLoadsOnTheseObjects 'Joints
        SavedIsJointForces = _IsJointForces 'Joints
        SavedIsJointDisplacements = _IsJointDisplacements 'Joints
        SavedJointShowLoadingValues = _JointShowLoadingValues 'Joints
        SavedIsFrameSpanLoadingForce = _IsFrameSpanLoadingForce
        SavedIsFrameSpanLoadingMoment = _IsFrameSpanLoadingMoment
        SavedIsFrameGravityMultiplier = _IsFrameGravityMultiplier
        SavedIsFrameTemperature = _IsFrameTemperature
        SavedFrameTemperatureDisplayType = _FrameTemperatureDisplayType                   'Frame
        SavedIsFrameTemperatureGradient22 = _IsFrameTemperatureGradient22
        SavedFrameTemperatureGradient22DisplayType = _FrameTemperatureGradient22DisplayType
        SavedIsFrameTemperatureGradient33 = _IsFrameTemperatureGradient33
        SavedFrameTemperatureGradient33DisplayType = _FrameTemperatureGradient33DisplayType
        SavedIsFrameDeformationLoad = _IsFrameDeformationLoad
        SavedIsFrameTargetForce = _IsFrameTargetForce
        SavedIsFrameStrainLoad = _IsFrameStrainLoad
        SavedIsFrameOpenStructureWindLoad = _IsFrameOpenStructureWindLoad
        SavedIsFrameSpanWaveLoad = _IsFrameSpanWaveLoad
        ' The step is held in a value wrapper; only its Value is saved, so the saved copy is the
        ' plain number and not the wrapper object.
        SavedFrameSpanWaveLoadStep = _FrameSpanWaveLoadStep.Value
        SavedFrameShowSpanLoadingValues = _FrameShowSpanLoadingValues 'Frame
        SavedIsCableSpanLoadingForce = _IsCableSpanLoadingForce
        SavedIsCableSpanLoadingMoment = _IsCableSpanLoadingMoment
        SavedIsCableGravityMultiplier = _IsCableGravityMultiplier
        SavedIsCableTemperature = _IsCableTemperature
        SavedCableTemperatureDisplayType = _CableTemperatureDisplayType                   'Cable
        SavedIsCableDeformationLoad = _IsCableDeformationLoad
        SavedIsCableTargetForce = _IsCableTargetForce
        SavedIsCableStrainLoad = _IsCableStrainLoad
        SavedCableShowSpanLoadingValues = _CableShowSpanLoadingValues 'Cable
        SavedIsTendonAppliedLoadData = _IsTendonAppliedLoadData 'Tendon
        SavedIsTendonCalculatedLoadData = _IsTendonCalculatedLoadData 'Tendon
        SavedIsTendonGravityMultiplier = _IsTendonGravityMultiplier 'Tendon
        SavedIsTendonTemperature = _IsTendonTemperature 'Tendon
        SavedTendonTemperatureDisplayType = _TendonTemperatureDisplayType    'Tendon
        SavedIsTendonDeformationLoad = _IsTendonDeformationLoad 'Tendon
        SavedIsTendonTargetForce = _IsTendonTargetForce 'Tendon
        SavedIsTendonStrainLoad = _IsTendonStrainLoad 'Tendon
        SavedTendonShowCalculatedLoadingValues = _TendonShowCalculatedLoadingValues 'Tendon
        SavedIsAreaUniformLoad = _IsAreaUniformLoad 'Area 
        SavedAreaUniformLoadDisplayType = _AreaUniformLoadDisplayType       'Area 
        SavedIsAreaUniformToFrameLoad = _IsAreaUniformToFrameLoad 'Area 
        SavedAreaUniformToFrameDisplayType = _AreaUniformToFrameDisplayType                   'Area 
        SavedIsAreaGravityMultiplier = _IsAreaGravityMultiplier 'Area 
        SavedIsAreaSurfacePressure = _IsAreaSurfacePressure 'Area 
        SavedAreaSurfacePressureDisplayType = _AreaSurfacePressureDisplayType               'Area 
        SavedIsAreaPorePressure = _IsAreaPorePressure 'Area 
        SavedAreaPorePressureDisplayType = _AreaPorePressureDisplayType                   'Area 
        SavedIsAreaTemperature = _IsAreaTemperature 'Area 
        SavedAreaTemperatureDisplayType = _AreaTemperatureDisplayType                   'Area 
        SavedIsAreaTemperatureGradient33 = _IsAreaTemperatureGradient33 'Area 
        SavedAreaTemperatureGradient33DisplayType = _AreaTemperatureGradient33DisplayType                   'Area 
        SavedIsAreaStrainLoad = _IsAreaStrainLoad 'Area 
        SavedIsAreaRotateLoad = _IsAreaRotateLoad 'Area 
        SavedIsAreaWindPressureCoefficient = _IsAreaWindPressureCoefficient 'Area 
        SavedAreaWindPressureCoefficientDisplayType = _AreaWindPressureCoefficientDisplayType                   'Area 
        SavedIsSolidGravityMultiplier = _IsSolidGravityMultiplier 'Solid 
        SavedIsSolidSurfacePressure = _IsSolidSurfacePressure 'Solid 
        SavedSolidSurfacePressureDisplayType = _SolidSurfacePressureDisplayType               'Solid 
        SavedIsSolidPorePressure = _IsSolidPorePressure 'Solid 
        SavedSolidPorePressureDisplayType = _SolidPorePressureDisplayType                   'Solid 
        SavedIsSolidTemperature = _IsSolidTemperature 'Solid 
        SavedSolidTemperatureDisplayType = _SolidTemperatureDisplayType                   'Solid 
        SavedIsSolidStrainLoad = _IsSolidStrainLoad 'Solid
        SavedIsLinkGravityMultiplier = _IsLinkGravityMultiplier 'Link
    End Sub

    ''' <summary>
    ''' The override is empty, so a units change leaves every list and selection in this file as it
    ''' is.
    ''' </summary>
    Protected Overrides Sub UnitsWereChanged()
    End Sub

    ''' <summary>
    ''' Passes the current selection back in, so a pattern that still exists after the model change
    ''' stays selected. Otherwise the first name in the rebuilt list is selected.
    ''' </summary>
    Private Sub LoadPatternsChanged()
        UpdateLoadPatternNameList(_SelectedLoadPatternName)
    End Sub

    ''' <summary>
    ''' Rebuilds the load pattern list from SAPData and resolves the selection. The requested name
    ''' is kept only if it is non-empty and present in the new list. Otherwise the first entry after
    ''' sorting is used, and an empty list gives Nothing. For example, with a list of DEAD and LIVE
    ''' and a request for LIVE, LIVE stays selected. If LIVE was deleted, DEAD is chosen.
    ''' </summary>
    Private Sub UpdateLoadPatternNameList(Optional ByVal desiredSelectedName As String = "")
        _LoadPatternNameList.Clear()
        ' The callback is given the count and array that the loop below reads, so the names come
        ' from current model data rather than an earlier fill.
        CallBackDefinitions.GetLoadPatterns(SAPData.NumberLoadPatterns, SAPData.LoadPattern)

        ' SAPData arrays are read from index 1 to the count, and entries whose alive flag is False
        ' are skipped, so they never appear as choices.
        For i As Integer = 1 To SAPData.NumberLoadPatterns
            With SAPData.LoadPattern(i)
                If .alive Then
                    _LoadPatternNameList.Add(.Name)
                End If
            End With
        Next i

        'Sort the names if asked
        fFormBaseZero.SortListBoxLabels(_LoadPatternNameList)

        ' The selection is picked after sorting, so "first in the list" means first in sorted
        ' order, not first in SAPData order.
        If _LoadPatternNameList.Count > 0 Then
            If desiredSelectedName <> "" AndAlso _LoadPatternNameList.Contains(desiredSelectedName) Then
                ' The selected name is written to the backing field rather than the property. The
                ' two notifications below are therefore the only way bindings learn of the new
                ' selection and list.
                _SelectedLoadPatternName = desiredSelectedName
            Else
                'default to the first in the list
                _SelectedLoadPatternName = _LoadPatternNameList(0)
            End If
        Else
            'Nothing to default to.
            _SelectedLoadPatternName = Nothing
        End If

        'Alert that property changed
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, String)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.SelectedLoadPatternName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, List(Of String))(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.LoadPatternNameList))
    End Sub

    ''' <summary>
    ''' Handler for the coordinate-system change event. It rebuilds the list and keeps the current
    ''' system if that name survives.
    ''' </summary>
    Private Sub CoordSystemsChanged()
        UpdateCSysNameList(_SelectedCSysName)
    End Sub

    ''' <summary>
    ''' Builds the coordinate-system choices from two fixed texts, _LocalText and
    ''' _CurrentDisplaySystemText, followed by every alive system name. The whole list is sorted, so
    ''' the two fixed texts are not guaranteed to stay at the top. When the requested name is
    ''' missing, the default is _CurrentDisplaySystemText, not the first entry. After notifying, the
    ''' method rebuilds both contour-direction lists, because their choices depend on the system
    ''' selected here.
    ''' </summary>
    Private Sub UpdateCSysNameList(Optional ByVal desiredSelectedName As String = "")
        _CSysNameList.Clear()
        CallBackDefinitions.GetCoordSystems(SAPData.NumberCoordSystems, SAPData.CoordSystem)
        ' These two entries are added on every call, so the list always holds at least two names,
        ' even when the model has no alive coordinate systems.
        _CSysNameList.Add(_LocalText)
        _CSysNameList.Add(_CurrentDisplaySystemText)

        For i As Integer = 1 To SAPData.NumberCoordSystems
            With SAPData.CoordSystem(i)
                If .alive Then
                    _CSysNameList.Add(.csname)
                End If
            End With
        Next i

        'Sort the names if asked
        fFormBaseZero.SortListBoxLabels(_CSysNameList)

        If _CSysNameList.Count > 0 Then
            If desiredSelectedName <> "" AndAlso _CSysNameList.Contains(desiredSelectedName) Then
                _SelectedCSysName = desiredSelectedName
            Else
                'default to the current display system
                _SelectedCSysName = _CurrentDisplaySystemText
            End If
        Else
            'Nothing to default to.
            _SelectedCSysName = Nothing
        End If

        'Alert that property changed
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, String)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.SelectedCSysName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, List(Of String))(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.CSysNameList))

        'This one depends on it...
        UpdateAreaUniformLoadContourDirectionNameList(_SelectedAreaUniformLoadContourDirectionName)
        ' Each call passes in its list's current selection. "Z" therefore survives a switch
        ' between two non-local systems, while "Gravity" survives only when the new system
        ' resolves to index 1.
        UpdateAreaUniformToFrameContourDirectionNameList(_SelectedAreaUniformToFrameContourDirectionName)
    End Sub

    ''' <summary>
    ''' Handler for the group change event. It rebuilds the group list and keeps the current group
    ''' if it still exists.
    ''' </summary>
    Private Sub GroupsChanged()
        UpdateGroupNameList(_SelectedGroupName)
    End Sub

    ''' <summary>
    ''' Rebuilds the sorted group list from alive SAPData groups. If the requested group is gone,
    ''' the fallback scans SAPData again and picks the first alive group by index, not the first
    ''' name in the sorted list. For example, if the alive group at index 1 is ALL and a group named
    ''' A sorts ahead of it, ALL is still chosen.
    ''' </summary>
    Private Sub UpdateGroupNameList(Optional ByVal desiredSelectedName As String = "")
        _GroupNameList.Clear()
        CallBackDefinitions.GetGroups(SAPData.NumberGroups, SAPData.Groop)

        For i As Integer = 1 To SAPData.NumberGroups
            With SAPData.Groop(i)
                If .alive Then
                    _GroupNameList.Add(.gname)
                End If
            End With
        Next i

        'Sort the names if asked
        fFormBaseZero.SortListBoxLabels(_GroupNameList)

        ' A non-empty list means at least one alive group exists, so the fallback scan below
        ' always finds a name to assign.
        If _GroupNameList.Count > 0 Then
            If desiredSelectedName <> "" AndAlso _GroupNameList.Contains(desiredSelectedName) Then
                _SelectedGroupName = desiredSelectedName
            Else
                'default to the first alive group in the list
                For i As Integer = 1 To SAPData.NumberGroups
                    With SAPData.Groop(i)
                        If .alive Then
                            _SelectedGroupName = .gname
                            Exit For
                        End If
                    End With
                Next i
            End If
        Else
            'Nothing to default to.
            _SelectedGroupName = Nothing
        End If

        'Alert that property changed
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, String)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.SelectedGroupName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, List(Of String))(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.GroupNameList))
        ' A third notification tells bindings on DisplayLoadsOnObjectsInGroupSelected to re-read
        ' after the group list and selection change.
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, Boolean)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.DisplayLoadsOnObjectsInGroupSelected))
    End Sub

    ''' <summary>
    ''' Lists the directions offered for uniform load contours, based on the selected coordinate
    ''' system. That selection is first turned into Csys: -1 for the local text, the present display
    ''' system index for the current-display text, and otherwise the index found by name. Local (-1)
    ''' gives Local 1 to Local 3. Any other value gives X, Y and Z, plus Gravity only when Csys is
    ''' 1. The list entries are the enums' cDescription texts, so the requested name must match a
    ''' text such as "Local 3" exactly.
    ''' </summary>
    Private Sub UpdateAreaUniformLoadContourDirectionNameList(Optional ByVal desiredSelectedName As String = "")

        _AreaUniformLoadContourDirectionNameList.Clear()

        'Get system number
        Dim Csys As Integer = 1
        If StrCompX(_SelectedCSysName, _LocalText) Then
            Csys = -1
        ElseIf StrCompX(_SelectedCSysName, _CurrentDisplaySystemText) Then
            ' For the current-display choice, Csys is passed to the callback to receive the
            ' present coordinate system in place of the initial 1.
            CallBackDefinitions.GetPresentCoordSystem(Csys)
        Else
            Csys = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, _SelectedCSysName)
        End If

        ' Csys decides both which entries are offered here and which default is picked further
        ' down, so the two branches must stay in step.
        If Csys = -1 Then
            _AreaUniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Local1, False))
            _AreaUniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Local2, False))
            _AreaUniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Local3, False))
        Else
            _AreaUniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.X, False))
            _AreaUniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Y, False))
            _AreaUniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Z, False))

            ' Gravity is offered only for index 1. A named system at index 3, for example, offers
            ' just X, Y and Z.
            If Csys = 1 Then
                'Only add gravity if csysglobal
                _AreaUniformLoadContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Gravity, False))
            End If
        End If

        If _AreaUniformLoadContourDirectionNameList.Count > 0 Then
            If desiredSelectedName <> "" AndAlso _AreaUniformLoadContourDirectionNameList.Contains(desiredSelectedName) Then
                _SelectedAreaUniformLoadContourDirectionName = desiredSelectedName
            Else
                ' The default follows the same Csys split: Local 3 for local, Gravity for index 1,
                ' and Z for any other system. For example, "Gravity" selected and then a switch to
                ' a system at index 3: Gravity is no longer listed, so Z is chosen.
                If Csys = -1 Then
                    'Set to local3 - matches existing 2010 UI Code
                    _SelectedAreaUniformLoadContourDirectionName = cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Local3, False)
                ElseIf Csys = 1 Then
                    'Set to gravity if csysglobal
                    _SelectedAreaUniformLoadContourDirectionName = cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Gravity, False)
                Else
                    'Set to Z if not csysGlobal  - matches existing 2010 UI Code
                    _SelectedAreaUniformLoadContourDirectionName = cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Z, False)
                End If
            End If
        Else
            'Nothing to default to.
            _SelectedAreaUniformLoadContourDirectionName = Nothing
        End If

        'Alert that property changed
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, String)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.SelectedAreaUniformLoadContourDirectionName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, List(Of String))(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.AreaUniformLoadContourDirectionNameList))
    End Sub

    ''' <summary>
    ''' Performs the same Csys resolution, choices and defaults as the uniform-load contour list,
    ''' and uses the same direction enum. It fills a separate list and selection, so the two
    ''' directions can differ, but both are rebuilt whenever the coordinate system changes.
    ''' </summary>
    Private Sub UpdateAreaUniformToFrameContourDirectionNameList(Optional ByVal desiredSelectedName As String = "")

        _AreaUniformToFrameContourDirectionNameList.Clear()

        'Get system number
        Dim Csys As Integer = 1
        If StrCompX(_SelectedCSysName, _LocalText) Then
            Csys = -1
        ElseIf StrCompX(_SelectedCSysName, _CurrentDisplaySystemText) Then
            CallBackDefinitions.GetPresentCoordSystem(Csys)
        Else
            Csys = CallBackDefinitions.GetIndex("CoordSystem", SAPData.NumberCoordSystems, _SelectedCSysName)
        End If

        If Csys = -1 Then
            _AreaUniformToFrameContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Local1, False))
            _AreaUniformToFrameContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Local2, False))
            _AreaUniformToFrameContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Local3, False))
        Else
            _AreaUniformToFrameContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.X, False))
            _AreaUniformToFrameContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Y, False))
            _AreaUniformToFrameContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Z, False))

            If Csys = 1 Then
                'Only add gravity if csysglobal
                _AreaUniformToFrameContourDirectionNameList.Add(cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Gravity, False))
            End If
        End If

        If _AreaUniformToFrameContourDirectionNameList.Count > 0 Then
            If desiredSelectedName <> "" AndAlso _AreaUniformToFrameContourDirectionNameList.Contains(desiredSelectedName) Then
                _SelectedAreaUniformToFrameContourDirectionName = desiredSelectedName
            Else
                If Csys = -1 Then
                    'Set to local3 - matches existing 2010 UI Code
                    _SelectedAreaUniformToFrameContourDirectionName = cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Local3, False)
                ElseIf Csys = 1 Then
                    'Set to gravity if csysglobal
                    _SelectedAreaUniformToFrameContourDirectionName = cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Gravity, False)
                Else
                    'Set to Z if not csysGlobal  - matches existing 2010 UI Code
                    _SelectedAreaUniformToFrameContourDirectionName = cEnumTypeConverter.GetEnumDescription(eAreaUniformLoadContourDirection.Z, False)
                End If
            End If
        Else
            'Nothing to default to.
            _SelectedAreaUniformToFrameContourDirectionName = Nothing
        End If

        'Alert that property changed
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, String)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.SelectedAreaUniformToFrameContourDirectionName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, List(Of String))(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.AreaUniformToFrameContourDirectionNameList))
    End Sub

    ''' <summary>
    ''' Offers Top, Bottom and one face per area edge, numbered "1" to the model's maximum number of
    ''' area object points. For example, a maximum of 4 gives Top, Bottom, 1, 2, 3, 4. This list is
    ''' not sorted, and a requested name that is missing falls back to _TopText.
    ''' </summary>
    Private Sub UpdateAreaSurfaceLoadFaceNameList(Optional ByVal desiredSelectedName As String = "")

        Dim MaximumNumberOfPoints As Integer
        CallBackDefinitions.GetMaximumNumberOfAreaObjectPoints(MaximumNumberOfPoints)
        ' A reported maximum of 0 is replaced by 4, so edge faces 1 to 4 are still offered when
        ' the model reports no points.
        If MaximumNumberOfPoints = 0 Then
            MaximumNumberOfPoints = 4
        End If

        _AreaSurfaceLoadFaceNameList.Clear()
        _AreaSurfaceLoadFaceNameList.Add(_TopText)
        _AreaSurfaceLoadFaceNameList.Add(_BottomText)
        For i As Integer = 1 To MaximumNumberOfPoints
            _AreaSurfaceLoadFaceNameList.Add(CStr(i))
        Next

        ' Top and Bottom are always added, so the list is never empty at this point and a
        ' selection is always set.
        If _AreaSurfaceLoadFaceNameList.Count > 0 Then
            If desiredSelectedName <> "" AndAlso _AreaSurfaceLoadFaceNameList.Contains(desiredSelectedName) Then
                _SelectedAreaSurfaceLoadFaceName = desiredSelectedName
            Else
                'default to the first in the list
                _SelectedAreaSurfaceLoadFaceName = _TopText
            End If
        Else
            'Nothing to default to.
            _SelectedAreaSurfaceLoadFaceName = Nothing
        End If

        'Alert that property changed
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, String)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.SelectedAreaSurfaceLoadFaceName))
        OnPropertyChanged(cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, List(Of String))(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.AreaSurfaceLoadFaceNameList))
    End Sub

    ''' <summary>
    ''' Records the header text of the newly selected tab in LastTab. Tab changes that happen while
    ''' _formLoading is True leave LastTab unchanged.
    ''' </summary>
    Private Sub TabControl_SelectionChanged(sender As Object, e As Windows.Controls.SelectionChangedEventArgs)

        If _formLoading = False Then
            ' TryCast yields Nothing when the selected item is not a TabItem, and the check below
            ' then skips the update instead of throwing.
            Dim selectedTab As TabItem = TryCast(myTabControl.SelectedItem, TabItem)
            If selectedTab IsNot Nothing Then
                ' The stored value is Header.ToString, so a header that is not plain text is
                ' stored as that object's string form.
                LastTab = selectedTab.Header.ToString
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs the base cleanup first, then detaches this file's three model-change handlers, so those
    ''' events no longer reach this instance or rebuild its lists.
    ''' </summary>
    Public Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()

        RemoveHandler Events.LoadPatternsChanged, AddressOf LoadPatternsChanged
        RemoveHandler Events.CoordSystemsChanged, AddressOf CoordSystemsChanged
        RemoveHandler Events.GroupsChanged, AddressOf GroupsChanged
    End Sub

    ''' <summary>
    ''' Returns True only for the one numeric text box it handles, FrameSpanWaveLoadStep. It returns
    ''' False for a Nothing text box or any other property name, so the caller can tell the box was
    ''' not set up here.
    ''' </summary>
    Public Overrides Function SetTextBox(ByRef oneTextBox As TextBox, propertyName As String) As Boolean
        If oneTextBox Is Nothing Then
            Return False
        End If
        With GetType(DisplayLoadPatternObjectAssignsViewModel)
            Select Case propertyName
                Case "FrameSpanWaveLoadStep"
                    ' The property name is taken from a lambda, not a literal, so a renamed
                    ' property fails to compile here instead of silently binding the wrong name.
                    Dim Name As String = ZENLELIX.ZenvoTia.cReflectionHelper.GetPropertyName(Of DisplayLoadPatternObjectAssignsViewModel, ViewModelBase.cValueInteger)(Function(obj As DisplayLoadPatternObjectAssignsViewModel) obj.FrameSpanWaveLoadStep)
                    ' The saved value and the live backing field are both passed to the shared
                    ' integer helper, which sets up the box from them.
                    SetTextBoxInteger(oneTextBox, propertyName, GetType(DisplayLoadPatternObjectAssignsViewModel), Name, SavedFrameSpanWaveLoadStep, _FrameSpanWaveLoadStep)
                    Return True
                Case Else
                    Return False
            End Select
        End With
    End Function

    ''' <summary>
    ''' A command whose enablement is fixed when it is built. CanExecute ignores its parameter and
    ''' always returns the flag given to the constructor, so changing enablement means creating a
    ''' new instance.
    ''' </summary>
    Public Class ApplyCommandDelegate
        Inherits ViewModelBase.DelegateCommand

        Private _okToEnable As Boolean

        Public Sub New(ByVal action As Action, ByVal okToEnable As Boolean)
            MyBase.New(action)
            _okToEnable = okToEnable

        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return _okToEnable
        End Function
    End Class

    ''' <summary>
    ''' Same fixed-enablement behavior as ApplyCommandDelegate, kept as a separate type for the OK
    ''' command.
    ''' </summary>
    Public Class OKCommandDelegate
        Inherits ViewModelBase.DelegateCommand

        Private _okToEnable As Boolean

        Public Sub New(ByVal action As Action, ByVal okToEnable As Boolean)
            MyBase.New(action)
            _okToEnable = okToEnable

        End Sub

        Public Overrides Function CanExecute(ByVal parameter As Object) As Boolean
            Return _okToEnable
        End Function
    End Class

    ''' <summary>
    ''' Each load type has a cDescription text, and most come in Contours and Values pairs numbered
    ''' 1 to 19 in declaration order.
    ''' </summary>
    Public Enum eAreaLoadType
        <cDescription("Uniform Load Contours")> UniformLoadContours = 1
        <cDescription("Uniform Load Values")> UniformLoadValues = 2
        <cDescription("Uniform Load Resultants")> UniformLoadResultants = 3
        <cDescription("Uniform Load to Frame Contours")> UniformLoadToFrameContours = 4
        <cDescription("Uniform Load to Frame Values")> UniformLoadToFrameValues = 5
        <cDescription("Uniform Load to Frame Resultants")> UniformLoadToFrameResultants = 6
        <cDescription("Gravity Multipliers")> GravityMultipliers = 7
        <cDescription("Surface Pressure Contours")> SurfacePressureContours = 8
        <cDescription("Surface Pressure Values")> SurfacePressureValues = 9
        <cDescription("Pore Pressure Contours")> PorePressureContours = 10
        <cDescription("Pore Pressure Values")> PorePressureValues = 11
        <cDescription("Temperature Contours")> TemperatureContours = 12
        <cDescription("Temperature Values")> TemperatureValues = 13
        <cDescription("Temperature Gradient 33 Contours")> TemperatureGradient33Contours = 14
        <cDescription("Temperature Gradient 33 Values")> TemperatureGradient33Values = 15
        <cDescription("Strain Loads")> StrainLoads = 16
        <cDescription("Rotate Loads")> RotateLoads = 17
        <cDescription("Wind Pressure Coefficient Contours")> WindPressureCoefficientContours = 18
        <cDescription("Wind Pressure Coefficient Values")> WindPressureCoefficientValues = 19
    End Enum

    ''' <summary>
    ''' Declaration order is not numeric order. Strain13 to Strain33 are 13 to 15 but are listed
    ''' before Curvature11 to Curvature12 at 7 to 9, so an entry's position differs from its integer
    ''' value.
    ''' </summary>
    Public Enum eAreaStrainComponent
        <cDescription("Strain11")> Strain11 = 1
        <cDescription("Strain22")> Strain22 = 2
        <cDescription("Strain12")> Strain12 = 3
        <cDescription("Strain13")> Strain13 = 13
        <cDescription("Strain23")> Strain23 = 14
        <cDescription("Strain33")> Strain33 = 15
        <cDescription("Curvature11")> Curvature11 = 7
        <cDescription("Curvature22")> Curvature22 = 8
        <cDescription("Curvature12")> Curvature12 = 9
    End Enum

    ''' <summary>
    ''' The cDescription texts, such as "Local 1" with a space, are the strings stored in both
    ''' contour-direction lists and compared by Contains. Changing a text changes which saved
    ''' selections still match. Gravity is 10, not 7.
    ''' </summary>
    Public Enum eAreaUniformLoadContourDirection
        <cDescription("Local 1")> Local1 = 1
        <cDescription("Local 2")> Local2 = 2
        <cDescription("Local 3")> Local3 = 3
        <cDescription("X")> X = 4
        <cDescription("Y")> Y = 5
        <cDescription("Z")> Z = 6
        <cDescription("Gravity")> Gravity = 10
    End Enum

    ''' <summary>
    ''' The three display modes, Values, Contours and Resultants, are numbered 1 to 3.
    ''' </summary>
    Public Enum eAreaUniformLoadDisplayType
        <cDescription("Values")> Values = 1
        <cDescription("Contours")> Contours = 2
        <cDescription("Resultants")> Resultants = 3
    End Enum

    ''' <summary>
    ''' Lets the enums above carry display text through cDescription. Apart from passing the text to
    ''' the base, its only addition is that MyType returns DisplayLoadPatternObjectAssignsViewModel,
    ''' the enclosing view model type.
    ''' </summary>
    Public Class cDescriptionAttribute
        Inherits cDescriptionAttributeBase

        Public Sub New(Description As String)
            MyBase.New(Description)
        End Sub

        Protected Overrides ReadOnly Property MyType As Type
            Get
                Return GetType(DisplayLoadPatternObjectAssignsViewModel)
            End Get
        End Property
    End Class

End Class
End Namespace
