Namespace SAP2000UI
' The views that GetView creates, each in its plainest working form: a PlainViewBase window
' (the view model's values, choice lists, commands and properties, OK and Cancel), with the controls
' that the view model looks up in the view.

Public Class AssignAreaAutomaticAreaMeshView
    Inherits PlainViewBase
End Class

''' <summary>
''' Empty bodies leave every control to the PlainViewBase constructor, which reads the view model
''' from TextBoxBinding.CurrentObject while it runs; when that is Nothing, only OK, Cancel, empty
''' panels and the property grid are built, and the grid still lists the DataContext once it is set.
''' </summary>
Public Class AssignAreaEdgeContraintsView
    Inherits PlainViewBase
End Class

''' <summary>
''' The window title is the class name from GetType().Name, here AssignAreaEdgeReleasesView, so
''' renaming the class changes the title the user sees.
''' </summary>
Public Class AssignAreaEdgeReleasesView
    Inherits PlainViewBase
End Class

Public Class AssignAreaLocalAxesView
    Inherits PlainViewBase
End Class

Public Class AssignAreaMassView
    Inherits PlainViewBase
End Class

Public Class AssignAreaMaterialOverwritesView
    Inherits PlainViewBase
End Class

Public Class AssignAreaMaterialTemperatureView
    Inherits PlainViewBase
End Class

Public Class AssignAreaRebarRatioForCreepView
    Inherits PlainViewBase
End Class

Public Class AssignAreaReverseLocal3View
    Inherits PlainViewBase
End Class

Public Class AssignAreaSectionsView
    Inherits PlainViewBase
End Class

Public Class AssignAreaSpringsView
    Inherits PlainViewBase
End Class

Public Class AssignAreaStiffnessModifiersView
    Inherits PlainViewBase
End Class

''' <summary>
''' A fallback list must be longer than eight characters and end in NameList, so a list property
''' named just NameList is never paired by words.
''' </summary>
Public Class AssignCableMassView
    Inherits PlainViewBase
End Class

Public Class AssignCableMaterialOverwritesView
    Inherits PlainViewBase
End Class

Public Class AssignCableMaterialTemperatureView
    Inherits PlainViewBase
End Class

Public Class AssignCableOutputStationsView
    Inherits PlainViewBase
End Class

Public Class AssignCablePropertiesView
    Inherits PlainViewBase
End Class

Public Class AssignCablePropertyModifiersView
    Inherits PlainViewBase
End Class

Public Class AssignCableReverseConnectivityView
    Inherits PlainViewBase
End Class

''' <summary>
''' Words are split at capital letters and found with case-sensitive ordinal IndexOf, each search
''' starting after the last word, so they must stand in order without overlap: for the key
''' LoadPatternName, PatternNameList fits, but PatternLoadNameList fails once Load is sought after
''' Pattern.
''' </summary>
Public Class AssignFrameAutomaticFrameMeshView
    Inherits PlainViewBase
End Class

Public Class AssignFrameEndLengthOffsetsView
    Inherits PlainViewBase
End Class

Public Class AssignFrameEndSkewsView
    Inherits PlainViewBase
End Class

Public Class AssignFrameHingeOverwritesView
    Inherits PlainViewBase
End Class

Public Class AssignFrameInsertionPointView
    Inherits PlainViewBase
End Class

Public Class AssignFrameLoadTransferOptionsView
    Inherits PlainViewBase
End Class

Public Class AssignFrameLocalAxesView
    Inherits PlainViewBase
End Class

Public Class AssignFrameMassView
    Inherits PlainViewBase
End Class

Public Class AssignFrameMaterialOverwritesView
    Inherits PlainViewBase
End Class

''' <summary>
''' A selected name gets a combo box only if it is a writable String; a read-only one, or one of
''' another type, is left to the grid.
''' </summary>
Public Class AssignFrameMaterialTemperatureView
    Inherits PlainViewBase
End Class

Public Class AssignFrameOutputStationsView
    Inherits PlainViewBase
End Class

''' <summary>
''' A list prefix with no capital letter yields no words, so WordsInOrder returns True and that list
''' fits any key; ordering by length then decides among all fits.
''' </summary>
Public Class AssignFramePDeltaForceView
    Inherits PlainViewBase
End Class

Public Class AssignFramePropertyModifiersView
    Inherits PlainViewBase
End Class

Public Class AssignFrameRatingResistancesView
    Inherits PlainViewBase
End Class

Public Class AssignFrameRebarRatioForCreepView
    Inherits PlainViewBase
End Class

Public Class AssignFrameReleasesPartialFixityView
    Inherits PlainViewBase
End Class

Public Class AssignFrameReverseConnectivityView
    Inherits PlainViewBase
End Class

''' <summary>
''' Combo boxes bind ItemsSource to the list and SelectedItem TwoWay to the selected name, and both
''' names go into _Shown, so neither is repeated in the grid.
''' </summary>
Public Class AssignFrameSpringsView
    Inherits PlainViewBase
End Class

Public Class AssignFrameTensionCompressionLimitsView
    Inherits PlainViewBase
End Class

Public Class AssignJointConstraintsView
    Inherits PlainViewBase
End Class

Public Class AssignJointLocalAxesView
    Inherits PlainViewBase
End Class

''' <summary>
''' Each command button is captioned with the property name minus every occurrence of Command and
''' tagged Is…Button; OKCommand and CancelCommand are served by the fixed buttons, and names
''' starting OnEnterKeyPressed get none.
''' </summary>
Public Class AssignJointMassesView
    Inherits PlainViewBase
End Class

Public Class AssignJointMergeNumbersView
    Inherits PlainViewBase
End Class

Public Class AssignJointPanelZonesView
    Inherits PlainViewBase
End Class

Public Class AssignJointRestraintsView
    Inherits PlainViewBase
End Class

Public Class AssignJointSpringsView
    Inherits PlainViewBase
End Class

''' <summary>
''' Each cValueBase property gets a labelled text box from ValueBoxesPanel, bound through
''' TextBoxBinding, and stays out of the grid; boxes follow the order GetProperties returns, which
''' .NET does not fix.
''' </summary>
Public Class AssignLinkFDPropertiesView
    Inherits PlainViewBase
End Class

Public Class AssignLinkLocalAxesView
    Inherits PlainViewBase
End Class

Public Class AssignLinkPropertiesView
    Inherits PlainViewBase
End Class

Public Class AssignLinkPropertyModifiersView
    Inherits PlainViewBase
End Class

''' <summary>
''' Enter presses OK, which is IsDefault, and Esc presses Cancel, which is IsCancel; both act
''' through the OKCommand and CancelCommand bindings.
''' </summary>
Public Class AssignLoadsAreaGravityView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsAreaPorePressureView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsAreaStrainView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsAreaSurfacePressureView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsAreaTemperatureView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsAreaUniformToFramesView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsAreaUniformView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsAreaWindCoefficientsView
    Inherits PlainViewBase
End Class

''' <summary>
''' PropertiesLeftToGrid holds the same _Shown list, not a copy, so names a subclass constructor
''' adds after the base one still leave the grid.
''' </summary>
Public Class AssignLoadsCableDeformationView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsCableDistributedView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsCableGravityView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsCableStrainView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsCableTargetForceView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsCableTemperatureView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsFrameDeformationView
    Inherits PlainViewBase
End Class

''' <summary>
''' Grid edits land on the view model itself, because PropertiesLeftToGrid returns it as the owner
''' of every property.
''' </summary>
Public Class AssignLoadsFrameDistributedView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsFrameFireproofingView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsFrameGravityView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsFramePointView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsFrameStrainView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsFrameTargetForceView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsFrameTemperatureView
    Inherits PlainViewBase
End Class

''' <summary>
''' The base constructor runs first, so these three combo boxes come after any the base matched.
''' </summary>
Public Class AssignLoadsFrameWaveOverwritesView
    Inherits PlainViewBase

    ''' <summary>The yes/no answers are chosen from the view model's yes/no list.</summary>
    Public Sub New()
        ' Matching by words misses these: WordsInOrder on YesNo against the key IsLoadedByWaveName
        ' fails at the first word, as Yes does not occur in it, so the pairing is named here.
        AddChoiceList("YesNoNameList", "SelectedIsLoadedByWaveName")
        AddChoiceList("YesNoNameList", "SelectedIsFloodedName")
        ' All three combo boxes show the one YesNoNameList, and each writes back only its own
        ' selected property.
        AddChoiceList("YesNoNameList", "SelectedIsLoadedByWindName")
    End Sub
End Class

Public Class AssignLoadsFrameWindOverwritesView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsJointForcesView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsJointGroundDisplacementsView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsLinkGravityView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsSolidGravityView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsSolidPorePressureView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsSolidStrainView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsSolidSurfacePressureView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsSolidTemperatureView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsTendonDeformationView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsTendonGravityView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsTendonStrainView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsTendonStressView
    Inherits PlainViewBase
End Class

Public Class AssignLoadsTendonTemperatureView
    Inherits PlainViewBase
End Class

Public Class AssignSolidAutoMeshView
    Inherits PlainViewBase
End Class

Public Class AssignSolidEdgeContraintsView
    Inherits PlainViewBase
End Class

Public Class AssignSolidLocalAxesView
    Inherits PlainViewBase
End Class

Public Class AssignSolidMaterialTemperatureView
    Inherits PlainViewBase
End Class

Public Class AssignSolidPropertiesView
    Inherits PlainViewBase
End Class

Public Class AssignSolidSpringsView
    Inherits PlainViewBase
End Class

Public Class AssignSolidSwitchFacesView
    Inherits PlainViewBase
End Class

Public Class AssignTendonLocalAxesView
    Inherits PlainViewBase
End Class

Public Class AssignTendonMaterialTemperatureView
    Inherits PlainViewBase
End Class

Public Class AssignTendonPropertiesView
    Inherits PlainViewBase
End Class

Public Class AssignTendonTensionCompressionLimitsView
    Inherits PlainViewBase
End Class

Public Class DisplayAsolidStressesView
    Inherits PlainViewBase
End Class

Public Class DisplayConcreteShellDesignResultsView
    Inherits PlainViewBase
End Class

Public Class DisplayDeformedShapeView
    Inherits PlainViewBase
End Class

Public Class DisplayJointReactionsView
    Inherits PlainViewBase
End Class

Public Class DisplayLinkForcesView
    Inherits PlainViewBase
End Class

Public Class DisplayLoadAssignsAreaElementsView
    Inherits PlainViewBase
End Class

Public Class DisplayLoadAssignsAreaObjectsView
    Inherits PlainViewBase
End Class

Public Class DisplayLoadAssignsCableElementsView
    Inherits PlainViewBase
End Class

Public Class DisplayLoadAssignsCableObjectsView
    Inherits PlainViewBase
End Class

Public Class DisplayLoadAssignsFrameElementsView
    Inherits PlainViewBase
End Class

Public Class DisplayLoadAssignsFrameObjectsView
    Inherits PlainViewBase
End Class

Public Class DisplayLoadAssignsJointElementsView
    Inherits PlainViewBase
End Class

Public Class DisplayLoadAssignsJointObjectsView
    Inherits PlainViewBase
End Class

Public Class DisplayLoadAssignsLinkElementsView
    Inherits PlainViewBase
End Class

Public Class DisplayLoadAssignsLinkObjectsView
    Inherits PlainViewBase
End Class

Public Class DisplayLoadAssignsSolidElementsView
    Inherits PlainViewBase
End Class

Public Class DisplayLoadAssignsSolidObjectsView
    Inherits PlainViewBase
End Class

Public Class DisplayLoadAssignsTendonElementsView
    Inherits PlainViewBase
End Class

Public Class DisplayLoadAssignsTendonObjectsView
    Inherits PlainViewBase
End Class

''' <summary>
''' Within one DockPanel the OK and Cancel buttons sit at the bottom; the text boxes, choice lists
''' and command buttons stack from the top, and the grid, in a 420 by 360 host, takes the space
''' left.
''' </summary>
Public Class DisplayLoadPatternObjectAssignsView
    Inherits PlainViewBase
End Class

Public Class DisplayMemberRatingView
    Inherits PlainViewBase
End Class

Public Class DisplayMiscAssignsAreaElementsView
    Inherits PlainViewBase
End Class

Public Class DisplayMiscAssignsAreaObjectsView
    Inherits PlainViewBase
End Class

Public Class DisplayMiscAssignsCableElementsView
    Inherits PlainViewBase
End Class

Public Class DisplayMiscAssignsCableObjectsView
    Inherits PlainViewBase
End Class

Public Class DisplayMiscAssignsFrameElementsView
    Inherits PlainViewBase
End Class

Public Class DisplayMiscAssignsFrameObjectsView
    Inherits PlainViewBase
End Class

Public Class DisplayMiscAssignsJointElementsView
    Inherits PlainViewBase
End Class

Public Class DisplayMiscAssignsJointObjectsView
    Inherits PlainViewBase
End Class

Public Class DisplayMiscAssignsLinkElementsView
    Inherits PlainViewBase
End Class

Public Class DisplayMiscAssignsLinkObjectsView
    Inherits PlainViewBase
End Class

Public Class DisplayMiscAssignsSolidElementsView
    Inherits PlainViewBase
End Class

''' <summary>
''' The command WrapPanel is capped at 420 wide, so many command buttons wrap into rows instead of
''' widening the window.
''' </summary>
Public Class DisplayMiscAssignsSolidObjectsView
    Inherits PlainViewBase
End Class

Public Class DisplayMiscAssignsTendonElementsView
    Inherits PlainViewBase
End Class

Public Class DisplayMiscAssignsTendonObjectsView
    Inherits PlainViewBase
End Class

Public Class DisplayOptionsView
    Inherits PlainViewBase
End Class

Public Class DisplayPlaneStressesView
    Inherits PlainViewBase
End Class

Public Class DisplaySoilPressureView
    Inherits PlainViewBase
End Class

Public Class DisplayVirtualWorkView
    Inherits PlainViewBase
End Class

Public Class EditAreaDivideView
    Inherits PlainViewBase
End Class

Public Class EditAreaExpandShrinkView
    Inherits PlainViewBase
End Class

Public Class EditFrameDivideView
    Inherits PlainViewBase
End Class

Public Class EditFrameTrimExtendView
    Inherits PlainViewBase
End Class

''' <summary>
''' Binding paths carry no Source, so combo boxes and buttons resolve against the view's
''' DataContext; TextBoxBinding.CurrentObject only decides which controls are built.
''' </summary>
Public Class EditMergeDuplicatesView
    Inherits PlainViewBase
End Class

Public Class EditMoveView
    Inherits PlainViewBase
End Class

Public Class EditPointAddGridLineView
    Inherits PlainViewBase
End Class

Public Class EditPointAlignView
    Inherits PlainViewBase
End Class

Public Class EditPointMergeView
    Inherits PlainViewBase
End Class

Public Class EditSolidDivideView
    Inherits PlainViewBase
End Class

''' <summary>
''' With FrameSectionTendonLoadViewModel as view model, SelectedLoadPatternName gives the key
''' LoadPatternName, which pairs directly with LoadPatternNameList; OneTendonLoad, having no
''' control, shows in the grid.
''' </summary>
Public Class FrameSectionTendonLoadView
    Inherits PlainViewBase
End Class

Public Class FrameSectionTendonLoadsView
    Inherits PlainViewBase
End Class

Public Class HorizontalLayoutLineQuickStartView
    Inherits PlainViewBase
End Class

Public Class LayoutLineDataView
    Inherits PlainViewBase
End Class

Public Class LayoutLineShiftView
    Inherits PlainViewBase
End Class

Public Class LayoutLinesView
    Inherits PlainViewBase
End Class

Public Class LayoutPreferencesView
    Inherits PlainViewBase
End Class

Public Class SelectAssignmentJointSupportView
    Inherits PlainViewBase
End Class

Public Class SelectCoordinateRangeView
    Inherits PlainViewBase
End Class

Public Class SelectLabelsView
    Inherits PlainViewBase

    ''' <summary>The start and end labels are chosen from the object names; the view model reads the names
    ''' selected in the list box (the view's first) when it selects by list.</summary>
    Public Sub New()
        ' ObjectNameList fails WordsInOrder for the keys StartLabel and EndLabel, as Object occurs
        ' in neither, so the pairing is named here.
        AddChoiceList("ObjectNameList", "SelectedStartLabel")
        AddChoiceList("ObjectNameList", "SelectedEndLabel")
        ' Extended selection lets the user pick several names with Shift and Ctrl; only
        ' ItemsSource is bound, and the selection is read from the list box itself.
        Dim objectList As New Windows.Controls.ListBox With {.SelectionMode = Windows.Controls.SelectionMode.Extended, .MaxHeight = 150}
        objectList.SetBinding(Windows.Controls.ItemsControl.ItemsSourceProperty, New Windows.Data.Binding("ObjectNameList"))
        ' No bound properties are passed: AddChoiceList above already put ObjectNameList in
        ' _Shown.
        AddControl("ObjectNameList", objectList)
    End Sub
End Class

Public Class SolidPropertiesTabularView
    Inherits PlainViewBase
End Class

Public Class SolidPropertiesView
    Inherits PlainViewBase
End Class

Public Class SolidPropertyDataView
    Inherits PlainViewBase
End Class

Public Class TendonLayoutDataPrecastBoxView
    Inherits PlainViewBase

    ''' <summary>The view model draws the start and end sections on the canvases it looks up by name.</summary>
    Public Sub New()
        ' The canvases get no label and no bound property, so _Shown is unchanged; their names are
        ' what the view model looks for, and each keeps a fixed 200 by 150 size in the vertical
        ' control stack.
        AddControl(Nothing, New Windows.Controls.Canvas With {.Name = "BackgroundCanvas1", .Width = 200, .Height = 150})
        AddControl(Nothing, New Windows.Controls.Canvas With {.Name = "BackgroundCanvas2", .Width = 200, .Height = 150})
    End Sub
End Class

Public Class TendonLayoutDataSuperTView
    Inherits PlainViewBase

    ''' <summary>The view model draws the start and end sections on the canvases it looks up by name.</summary>
    Public Sub New()
        ' Same two named canvases as TendonLayoutDataPrecastBoxView, placed after the controls the
        ' base built.
        AddControl(Nothing, New Windows.Controls.Canvas With {.Name = "BackgroundCanvas1", .Width = 200, .Height = 150})
        AddControl(Nothing, New Windows.Controls.Canvas With {.Name = "BackgroundCanvas2", .Width = 200, .Height = 150})
    End Sub
End Class

Public Class VerticalLayoutQuickStartView
    Inherits PlainViewBase
End Class

''' <summary>
''' Only public properties of the view model are read, since GetProperties without flags returns
''' public instance and static ones.
''' </summary>
Public Class AssignLoadsTendonTargetForceView
    Inherits PlainViewBase
End Class

End Namespace
