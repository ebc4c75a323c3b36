' Provides a process-wide notification hub. Parameterless Shared events announce that some kind of
' model data, the selection, the lock state or the analysis model has changed, so any form can
' subscribe without holding a reference to the code that made the change. Publishers do not raise
' the events directly. They pass an eEvent code to RaiseOneEvent, which either fires it at once
' through RaiseOneEventNow or, while SuspendEvents is in force, records it in a shared list.
' ResumeEvents replays each recorded code once, in the order it was first recorded, and then
' empties the list; DeleteSavedEvents discards the list without firing anything. All state is
' Shared, so one suspension affects every caller of this class.
Namespace SAP2000UI
''' <summary>
''' Every member is Shared, so subscribers attach with AddHandler to Events.SomeEvent and need no
''' instance. A Shared event keeps a reference to each handler's target object for as long as the
''' handler stays attached. Forms that subscribe should call RemoveHandler when they close, or they
''' stay reachable and keep receiving notifications.
''' </summary>
Public Class Events

#Region " Member Data "

    ' selection events
    Public Shared Event SelectionChanged()

    ' material events
    Public Shared Event MaterialsChanged()

    ' coordinate systems events
    Public Shared Event CoordSystemsChanged()

    ' joint constraint events
    Public Shared Event JointConstraintsChanged()

    ' joint spring events
    Public Shared Event JointSpringsChanged()

    ' joint pattern events
    Public Shared Event JointPatternsChanged()

    ' load pattern events
    Public Shared Event LoadPatternsChanged()

    ' joint constraint assignments events
    Public Shared Event JointRestraintAssignsChanged()
    ''' <summary>
    ''' Every event here takes no arguments, so a handler learns only that some assignment of this
    ''' kind changed somewhere and must re-read whatever it displays. The same holds for every event
    ''' in this class.
    ''' </summary>
    Public Shared Event JointConstraintAssignsChanged()
    Public Shared Event JointSpringAssignsChanged()
    Public Shared Event JointMassAssignsChanged()
    Public Shared Event JointPanelZoneAssignsChanged()
    Public Shared Event JointPatternAssignsChanged()
    Public Shared Event JointVehRespCompAssignsChanged()

    ' frame assignment events
    Public Shared Event FramePropertyModifierAssignsChanged()
    ''' <summary>
    ''' Each event declared here needs a matching eEvent member and a Case in RaiseOneEventNow.
    ''' RaiseEvent can only be called from inside the declaring class, so an event without a Case
    ''' can never be raised by any caller.
    ''' </summary>
    Public Shared Event FrameMaterialOverwriteAssignsChanged()
    Public Shared Event FrameReleasesPartialFixityAssignsChanged()
    Public Shared Event FramePDeltaForceAssignsChanged()
    Public Shared Event FrameTensionCompressionLimitAssignsChanged()
    Public Shared Event FrameHingeAssignsChanged()
    Public Shared Event FrameHingeOverwriteAssignsChanged()
    Public Shared Event FrameLineSpringAssignsChanged()
    Public Shared Event FrameLineMassAssignsChanged()
    Public Shared Event FrameMaterialTemperatureAssignsChanged()
    Public Shared Event FrameVehicleResponseComponentOverwritesAssignsChanged()
    Public Shared Event FrameFireproofingAssignsChanged()
    Public Shared Event FrameRebarRatioForCreepAssignsChanged()

    ' cable assignment events
    Public Shared Event CablePropertyModifierAssignsChanged()
    Public Shared Event CableMaterialOverwriteAssignsChanged()
    Public Shared Event CableLineMassAssignsChanged()
    Public Shared Event CableMaterialTemperatureAssignsChanged()
    Public Shared Event CableVehicleResponseComponentOverwritesAssignsChanged()

    ' tendon assignment events
    Public Shared Event TendonPropertyModifierAssignsChanged()
    Public Shared Event TendonTensionCompressionLimitAssignsChanged()
    Public Shared Event TendonMaterialTemperatureAssignsChanged()
    Public Shared Event TendonVehicleResponseComponentOverwritesAssignsChanged()

    ' area assignment events
    Public Shared Event AreaStiffnessModifierAssignsChanged()
    Public Shared Event AreaMaterialOverwriteAssignsChanged()
    Public Shared Event AreaSpringAssignsChanged()
    Public Shared Event AreaMassAssignsChanged()
    Public Shared Event AreaMaterialTemperatureAssignsChanged()
    Public Shared Event AreaAutomaticAreaEdgeConstraintAssignsChanged()
    Public Shared Event AreaEdgeReleaseAssignsChanged()
    Public Shared Event AreaThicknessOverwriteAssignsChanged()
    Public Shared Event AreaJointOffsetOverwriteAssignsChanged()
    Public Shared Event AreaVehicleResponseComponentOverwritesAssignsChanged()
    Public Shared Event AreaRebarRatioForCreepAssignsChanged()

    ' solid assignment events
    Public Shared Event SolidSurfaceSpringAssignsChanged()
    Public Shared Event SolidMaterialTemperatureAssignsChanged()
    Public Shared Event SolidAutomaticAreaEdgeConstraintAssignsChanged()
    Public Shared Event SolidVehicleResponseComponentOverwritesAssignsChanged()

    ' link assignment events
    Public Shared Event LinkPropertyAssignsChanged()
    Public Shared Event LinkVehicleResponseComponentOverwritesAssignsChanged()

    ' load assignment events
    ' changed for v17-08
    ' JointLoadAssignsChanged replaces JointLoadForceAssignsChanged and JointLoadGroundDisplacementAssignsChanged
    Public Shared Event JointLoadAssignsChanged()
    ''' <summary>
    ''' Load assignment changes are reported with one event per object type, matching the
    ''' consecutive load codes in eEvent.
    ''' </summary>
    Public Shared Event FrameLoadAssignsChanged()

    Public Shared Event CableLoadAssignsChanged()

    Public Shared Event TendonLoadAssignsChanged()

    Public Shared Event AreaLoadAssignsChanged()

    Public Shared Event SolidLoadAssignsChanged()

    Public Shared Event LinkLoadAssignsChanged()

    ' property changed events
    Public Shared Event FrameSectionsChanged()
    ''' <summary>
    ''' Property and section definition events are kept separate from the assignment events above,
    ''' so a handler can react to a changed definition without also reloading assignments.
    ''' </summary>
    Public Shared Event CablePropertiesChanged()
    Public Shared Event TendonPropertiesChanged()
    Public Shared Event AreaSectionsChanged()
    Public Shared Event SolidPropertiesChanged()
    Public Shared Event LinkPropertiesChanged()
    Public Shared Event LinkFDPropertiesChanged()
    Public Shared Event HingePropertiesChanged()

    ' object changed events
    Public Shared Event GroupsChanged()


    ' analysis results events
    Public Shared Event AnalysisCasesChanged()
    ''' <summary>
    ''' Analysis cases, combinations and requests each have their own event and code, so a listener
    ''' can refresh just the list it shows.
    ''' </summary>
    Public Shared Event CombosChanged()

    Public Shared Event RequestsChanged()

    Public Shared Event LayoutLinesChanged()

    ' lock/unlock event
    Public Shared Event ModelUnlocked()

    ' pw was changed - just for testing
    Public Shared Event PWChanged()

    ' dimed frame hinge assignments change event for testing
    Public Shared Event FrameHingeAssignDimedChanged()

    ' the analysis model has been updated
    Public Shared Event AnalysisModelReadyChanged()

#End Region

    ' whether or not events are suspended
    Private Shared _IsSuspended As Boolean
    ''' <summary>
    ''' Holds the codes passed to RaiseOneEvent while _IsSuspended is True. It never contains
    ''' duplicates, because RaiseOneEvent checks Contains before Add, and its order is the order in
    ''' which each code was first raised. _IsSuspended starts as False, so events fire immediately
    ''' until SuspendEvents is called. The list is created once by the Shared initializer and is
    ''' only ever cleared, never replaced.
    ''' </summary>
    Private Shared _SuspendedList As New List(Of eEvent)

#Region " Enumerations "

    ''' <summary>
    ''' Codes that name each event for RaiseOneEvent. The values fall into ranges by kind, but
    ''' within this class only their identity matters. Contains and Select Case both compare by
    ''' value, so two members given the same number would share one queued entry and dispatch to
    ''' whichever Case matches first.
    ''' </summary>
    Public Enum eEvent As Integer
        ''' <summary>
        ''' None matches no Case in RaiseOneEventNow, so raising it fires nothing. While events are
        ''' suspended it is still recorded, and it is replayed as a no-op.
        ''' </summary>
        None = 0
        SelectionChanged = 1
        MaterialsChanged = 101
        CoordSystemsChanged = 102
        JointConstraintsChanged = 103
        JointPatternsChanged = 104
        LoadPatternsChanged = 105
        JointSpringsChanged = 106
        JointRestraintAssignsChanged = 111
        JointConstraintAssignsChanged = 112
        JointSpringAssignsChanged = 113
        JointMassAssignsChanged = 114
        JointPanelZoneAssignsChanged = 115
        JointPatternAssignsChanged = 116
        JointVehRespCompAssignsChanged = 117
        FramePropertyModifierAssignsChanged = 121
        FrameMaterialOverwriteAssignsChanged = 122
        FrameReleasesPartialFixityAssignsChanged = 123
        FramePDeltaForceAssignsChanged = 124
        FrameTensionCompressionLimitAssignsChanged = 125
        FrameHingeAssignsChanged = 126
        FrameHingeOverwriteAssignsChanged = 127
        FrameLineSpringAssignsChanged = 128
        FrameLineMassAssignsChanged = 129
        FrameMaterialTemperatureAssignsChanged = 130
        FrameVehicleResponseComponentOverwritesAssignsChanged = 131
        FrameFireproofingAssignsChanged = 132
        FrameRebarRatioForCreepAssignsChanged = 133
        FrameRatingResistancesAssignsChanged = 134
        CablePropertyModifierAssignsChanged = 141
        CableMaterialOverwriteAssignsChanged = 142
        CableLineMassAssignsChanged = 144
        CableMaterialTemperatureAssignsChanged = 145
        CableVehicleResponseComponentOverwritesAssignsChanged = 146
        TendonTensionCompressionLimitAssignsChanged = 151
        TendonMaterialTemperatureAssignsChanged = 152
        TendonVehicleResponseComponentOverwritesAssignsChanged = 153
        TendonPropertyModifierAssignsChanged = 154
        AreaStiffnessModifierAssignsChanged = 161
        AreaMaterialOverwriteAssignsChanged = 162
        AreaSpringAssignsChanged = 163
        AreaMassAssignsChanged = 164
        AreaMaterialTemperatureAssignsChanged = 165
        AreaAutomaticAreaEdgeConstraintAssignsChanged = 166
        AreaEdgeReleaseAssignsChanged = 167
        AreaThicknessOverwriteAssignsChanged = 168
        AreaJointOffsetOverwriteAssignsChanged = 169
        AreaVehicleResponseComponentOverwritesAssignsChanged = 170
        AreaRebarRatioForCreepAssignsChanged = 171
        SolidSurfaceSpringAssignsChanged = 181
        SolidMaterialTemperatureAssignsChanged = 182
        SolidAutomaticAreaEdgeConstraintAssignsChanged = 183
        SolidVehicleResponseComponentOverwritesAssignsChanged = 184
        LinkPropertyAssignsChanged = 191
        LinkVehicleResponseComponentOverwritesAssignsChanged = 192
        ''' <summary>
        ''' These load codes pair one-to-one with the load events declared above, in the same Joint,
        ''' Frame, Cable, Tendon, Area, Solid, Link order.
        ''' </summary>
        JointLoadAssignsChanged = 201
        FrameLoadAssignsChanged = 202
        CableLoadAssignsChanged = 203
        TendonLoadAssignsChanged = 204
        AreaLoadAssignsChanged = 205
        SolidLoadAssignsChanged = 206
        LinkLoadAssignsChanged = 207
        FrameSectionsChanged = 301
        CablePropertiesChanged = 302
        TendonPropertiesChanged = 303
        AreaSectionsChanged = 304
        SolidPropertiesChanged = 305
        LinkPropertiesChanged = 306
        LinkFDPropertiesChanged = 307
        HingePropertiesChanged = 308
        GroupsChanged = 401
        AnalysisCasesChanged = 501
        CombosChanged = 502
        RequestsChanged = 503
        LayoutLinesChanged = 601
        ModelUnlocked = 701
        PWChanged = 702
        FrameHingeAssignDimedChanged = 703
        AnalysisModelReadyChanged = 704
    End Enum

#End Region

#Region " Public Methods "
#Region " RaiseOneEvent "

    ''' <summary>
    ''' Entry point for publishers. When events are not suspended, the handlers run synchronously on
    ''' the caller's thread before this call returns. Example: while suspended, raising
    ''' MaterialsChanged, then SelectionChanged, then MaterialsChanged again leaves the list as
    ''' MaterialsChanged, SelectionChanged. ResumeEvents then fires MaterialsChanged once, followed
    ''' by SelectionChanged once.
    ''' </summary>
    Public Shared Sub RaiseOneEvent(ByVal oneEvent As eEvent)

        If _IsSuspended Then
            ' Contains is a linear scan, but the list can hold at most one entry per eEvent
            ' member, so it stays short. Repeats are collapsed because a handler only needs to
            ' hear once that something changed.
            If Not _SuspendedList.Contains(oneEvent) Then
                _SuspendedList.Add(oneEvent)
            End If
        Else
            ' Not suspended, so the code goes straight to dispatch and nothing is recorded.
            RaiseOneEventNow(oneEvent)
        End If

    End Sub

#End Region

#Region " SuspendEvents "

    ''' <summary>
    ''' Only sets a flag, so calls do not nest: two SuspendEvents calls followed by one ResumeEvents
    ''' leave events unsuspended. Anything already recorded from an earlier suspension stays in the
    ''' list.
    ''' </summary>
    Public Shared Sub SuspendEvents()

        _IsSuspended = True

    End Sub

#End Region

#Region " ResumeEvents "

    ''' <summary>
    ''' Replays the recorded events and returns to immediate raising. If nothing was suspended, the
    ''' list is empty and the call only sets the flag.
    ''' </summary>
    Public Shared Sub ResumeEvents()

        ' The flag is cleared before the replay so that any RaiseOneEvent call a handler makes
        ' during the replay fires immediately. If the flag were still True, the new code would be
        ' appended past the loop bound and then removed by Clear without ever firing.
        _IsSuspended = False

        ' Visual Basic evaluates the To bound once, so the loop covers exactly the entries present
        ' when the replay starts. They fire in first-recorded order. An empty list gives a bound
        ' of -1, and the body does not run.
        For index As Integer = 0 To _SuspendedList.Count - 1
            ' An exception thrown by a handler propagates out of RaiseEvent to the caller of
            ' ResumeEvents and ends the loop there. Later handlers of that event and later entries
            ' do not run in this call, and Clear below is not reached.
            RaiseOneEventNow(_SuspendedList(index))
        Next index

        ' The list is cleared only after the loop, because the loop reads the entries by index
        ' while it runs. Afterwards the list is empty and ready for the next suspension.
        _SuspendedList.Clear()

    End Sub

#End Region

#Region " DeleteSavedEvents "

    ''' <summary>
    ''' Discards the recorded events without firing them and leaves _IsSuspended unchanged, so any
    ''' event raised afterwards is still recorded while suspended. Calling DeleteSavedEvents and
    ''' then ResumeEvents abandons a batch: ResumeEvents finds an empty list and only lifts the
    ''' suspension.
    ''' </summary>
    Public Shared Sub DeleteSavedEvents()

        _SuspendedList.Clear()

    End Sub

#End Region
#End Region

#Region " Private Methods "
#Region " General "
#Region " RaiseOneEvent "

    ''' <summary>
    ''' Maps a code to its Shared event. RaiseEvent does nothing when no handler is attached. A code
    ''' with no matching Case falls through the Select and raises nothing, without any error.
    ''' </summary>
    Private Shared Sub RaiseOneEventNow(ByVal oneEvent As eEvent)

        ' Each Case raises exactly one event, and no code triggers more than one. A change that
        ' affects several kinds of data has to be reported with a separate RaiseOneEvent call for
        ' each kind.
        Select Case oneEvent
            Case eEvent.SelectionChanged
                RaiseEvent SelectionChanged()
            Case eEvent.MaterialsChanged
                RaiseEvent MaterialsChanged()
            Case eEvent.CoordSystemsChanged
                RaiseEvent CoordSystemsChanged()
            Case eEvent.JointConstraintsChanged
                RaiseEvent JointConstraintsChanged()
            Case eEvent.JointPatternsChanged
                RaiseEvent JointPatternsChanged()
            Case eEvent.LoadPatternsChanged
                RaiseEvent LoadPatternsChanged()
            Case eEvent.JointSpringsChanged
                RaiseEvent JointSpringsChanged()
            Case eEvent.JointRestraintAssignsChanged
                RaiseEvent JointRestraintAssignsChanged()
            Case eEvent.JointConstraintAssignsChanged
                RaiseEvent JointConstraintAssignsChanged()
            Case eEvent.JointSpringAssignsChanged
                RaiseEvent JointSpringAssignsChanged()
            Case eEvent.JointMassAssignsChanged
                RaiseEvent JointMassAssignsChanged()
            Case eEvent.JointPanelZoneAssignsChanged
                RaiseEvent JointPanelZoneAssignsChanged()
            Case eEvent.JointPatternAssignsChanged
                RaiseEvent JointPatternAssignsChanged()
            Case eEvent.JointVehRespCompAssignsChanged
                RaiseEvent JointVehRespCompAssignsChanged()

            ' The frame, cable, tendon, area, solid and link assignment Cases follow the same
            ' one-code-to-one-event pattern as the joint Cases above.
            Case eEvent.FramePropertyModifierAssignsChanged
                RaiseEvent FramePropertyModifierAssignsChanged()
            Case eEvent.FrameMaterialOverwriteAssignsChanged
                RaiseEvent FrameMaterialOverwriteAssignsChanged()
            Case eEvent.FrameReleasesPartialFixityAssignsChanged
                RaiseEvent FrameReleasesPartialFixityAssignsChanged()
            Case eEvent.FramePDeltaForceAssignsChanged
                RaiseEvent FramePDeltaForceAssignsChanged()
            Case eEvent.FrameTensionCompressionLimitAssignsChanged
                RaiseEvent FrameTensionCompressionLimitAssignsChanged()
            Case eEvent.FrameHingeAssignsChanged
                RaiseEvent FrameHingeAssignsChanged()
            Case eEvent.FrameHingeOverwriteAssignsChanged
                RaiseEvent FrameHingeOverwriteAssignsChanged()
            Case eEvent.FrameLineSpringAssignsChanged
                RaiseEvent FrameLineSpringAssignsChanged()
            Case eEvent.FrameLineMassAssignsChanged
                RaiseEvent FrameLineMassAssignsChanged()
            Case eEvent.FrameMaterialTemperatureAssignsChanged
                RaiseEvent FrameMaterialTemperatureAssignsChanged()
            Case eEvent.FrameVehicleResponseComponentOverwritesAssignsChanged
                RaiseEvent FrameVehicleResponseComponentOverwritesAssignsChanged()
            Case eEvent.FrameFireproofingAssignsChanged
                RaiseEvent FrameFireproofingAssignsChanged()
            Case eEvent.FrameRebarRatioForCreepAssignsChanged
                RaiseEvent FrameRebarRatioForCreepAssignsChanged()

            Case eEvent.CablePropertyModifierAssignsChanged
                RaiseEvent CablePropertyModifierAssignsChanged()
            Case eEvent.CableMaterialOverwriteAssignsChanged
                RaiseEvent CableMaterialOverwriteAssignsChanged()
            Case eEvent.CableLineMassAssignsChanged
                RaiseEvent CableLineMassAssignsChanged()
            Case eEvent.CableMaterialTemperatureAssignsChanged
                RaiseEvent CableMaterialTemperatureAssignsChanged()
            Case eEvent.CableVehicleResponseComponentOverwritesAssignsChanged
                RaiseEvent CableVehicleResponseComponentOverwritesAssignsChanged()

            Case eEvent.TendonPropertyModifierAssignsChanged
                RaiseEvent TendonPropertyModifierAssignsChanged()
            Case eEvent.TendonTensionCompressionLimitAssignsChanged
                RaiseEvent TendonTensionCompressionLimitAssignsChanged()
            Case eEvent.TendonMaterialTemperatureAssignsChanged
                RaiseEvent TendonMaterialTemperatureAssignsChanged()
            Case eEvent.TendonVehicleResponseComponentOverwritesAssignsChanged
                RaiseEvent TendonVehicleResponseComponentOverwritesAssignsChanged()

            Case eEvent.AreaStiffnessModifierAssignsChanged
                RaiseEvent AreaStiffnessModifierAssignsChanged()
            Case eEvent.AreaMaterialOverwriteAssignsChanged
                RaiseEvent AreaMaterialOverwriteAssignsChanged()
            Case eEvent.AreaSpringAssignsChanged
                RaiseEvent AreaSpringAssignsChanged()
            Case eEvent.AreaMassAssignsChanged
                RaiseEvent AreaMassAssignsChanged()
            Case eEvent.AreaMaterialTemperatureAssignsChanged
                RaiseEvent AreaMaterialTemperatureAssignsChanged()
            Case eEvent.AreaAutomaticAreaEdgeConstraintAssignsChanged
                RaiseEvent AreaAutomaticAreaEdgeConstraintAssignsChanged()
            Case eEvent.AreaEdgeReleaseAssignsChanged
                RaiseEvent AreaEdgeReleaseAssignsChanged()
            Case eEvent.AreaThicknessOverwriteAssignsChanged
                RaiseEvent AreaThicknessOverwriteAssignsChanged()
            Case eEvent.AreaJointOffsetOverwriteAssignsChanged
                RaiseEvent AreaJointOffsetOverwriteAssignsChanged()
            Case eEvent.AreaVehicleResponseComponentOverwritesAssignsChanged
                RaiseEvent AreaVehicleResponseComponentOverwritesAssignsChanged()
            Case eEvent.AreaRebarRatioForCreepAssignsChanged
                RaiseEvent AreaRebarRatioForCreepAssignsChanged()

            Case eEvent.SolidSurfaceSpringAssignsChanged
                RaiseEvent SolidSurfaceSpringAssignsChanged()
            Case eEvent.SolidMaterialTemperatureAssignsChanged
                RaiseEvent SolidMaterialTemperatureAssignsChanged()
            Case eEvent.SolidAutomaticAreaEdgeConstraintAssignsChanged
                RaiseEvent SolidAutomaticAreaEdgeConstraintAssignsChanged()
            Case eEvent.SolidVehicleResponseComponentOverwritesAssignsChanged
                RaiseEvent SolidVehicleResponseComponentOverwritesAssignsChanged()

            Case eEvent.LinkPropertyAssignsChanged
                RaiseEvent LinkPropertyAssignsChanged()
            Case eEvent.LinkVehicleResponseComponentOverwritesAssignsChanged
                RaiseEvent LinkVehicleResponseComponentOverwritesAssignsChanged()

            ' Load assignment codes dispatch to their per-object-type events in the same order as
            ' they are declared.
            Case eEvent.JointLoadAssignsChanged
                RaiseEvent JointLoadAssignsChanged()
            Case eEvent.FrameLoadAssignsChanged
                RaiseEvent FrameLoadAssignsChanged()
            Case eEvent.CableLoadAssignsChanged
                RaiseEvent CableLoadAssignsChanged()
            Case eEvent.TendonLoadAssignsChanged
                RaiseEvent TendonLoadAssignsChanged()
            Case eEvent.AreaLoadAssignsChanged
                RaiseEvent AreaLoadAssignsChanged()
            Case eEvent.SolidLoadAssignsChanged
                RaiseEvent SolidLoadAssignsChanged()
            Case eEvent.LinkLoadAssignsChanged
                RaiseEvent LinkLoadAssignsChanged()

            ' Definition changes and GroupsChanged are dispatched here, separately from the
            ' assignment Cases.
            Case eEvent.FrameSectionsChanged
                RaiseEvent FrameSectionsChanged()
            Case eEvent.CablePropertiesChanged
                RaiseEvent CablePropertiesChanged()
            Case eEvent.TendonPropertiesChanged
                RaiseEvent TendonPropertiesChanged()
            Case eEvent.AreaSectionsChanged
                RaiseEvent AreaSectionsChanged()
            Case eEvent.SolidPropertiesChanged
                RaiseEvent SolidPropertiesChanged()
            Case eEvent.LinkPropertiesChanged
                RaiseEvent LinkPropertiesChanged()
            Case eEvent.LinkFDPropertiesChanged
                RaiseEvent LinkFDPropertiesChanged()
            Case eEvent.HingePropertiesChanged
                RaiseEvent HingePropertiesChanged()
            Case eEvent.GroupsChanged
                RaiseEvent GroupsChanged()

            Case eEvent.AnalysisCasesChanged
                RaiseEvent AnalysisCasesChanged()
            Case eEvent.CombosChanged
                RaiseEvent CombosChanged()
            Case eEvent.RequestsChanged
                RaiseEvent RequestsChanged()


            ' The lock, testing and analysis-readiness events are dispatched exactly like the
            ' others: they can be suspended, are collapsed to one entry, and are replayed in
            ' first-raised order.
            Case eEvent.LayoutLinesChanged
                RaiseEvent LayoutLinesChanged()
            Case eEvent.ModelUnlocked
                RaiseEvent ModelUnlocked()
            Case eEvent.PWChanged
                RaiseEvent PWChanged()
            Case eEvent.FrameHingeAssignDimedChanged
                RaiseEvent FrameHingeAssignDimedChanged()
            Case eEvent.AnalysisModelReadyChanged
                RaiseEvent AnalysisModelReadyChanged()
        End Select

    End Sub

#End Region
#End Region
#End Region
End Class
End Namespace
