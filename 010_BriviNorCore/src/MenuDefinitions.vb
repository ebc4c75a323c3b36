''' <summary>
''' Catalogues the program's menu commands. Each MenuName value is paired with a MenuDefinition
''' holding its display text, image key and shortcut. The MenuDefinitionList constructor builds
''' these once into a dictionary keyed by that value. Callers look a command up by its enum member
''' rather than by its text, which matters because several commands share a caption, such as the
''' Define and Assign soil-profile entries. The dictionary is filled only in the constructor, so a
''' new MenuName needs a matching Add call there.
''' </summary>
Friend Module MenuDefinitions

#Region "Enumerations"

  ''' <summary>
  ''' Members take implicit values from 0 in declaration order, and blank lines only group them, so
  ''' inserting a member shifts the value of every later one.
  ''' </summary>
  Friend Enum MenuName
    ViewRubberZoom
    ViewRestoreFull
    ViewPreviousZoom
    ViewZoomIn
    ViewZoomOut
    ViewPan
    ViewRotate
    ViewRefreshWindow
    ViewRefresh

    DefineSoilProfile
    DefineObjectTags
    DefineLocations

    AssignSoilProfile
    AssignObjectTags
    AssignSprings
    AssignLocations

    TemplateShallowFooting
    TemplateIsolatedFooting
    TemplateCombinedFooting

    TemplateDeepFooting
    TemplatePilePier
    TemplatePileGroup
    TemplateShaft
    TemplateCaisson

    CustomToolbars
    ResetToolbars

    Help
    Documentation
    Update
    About
    Language

  End Enum

  Friend Enum ToolbarName
    View
    Define
    Assign
    Options
  End Enum

#End Region

#Region "MenuDefinition"
  ''' <summary>
  ''' Plain record of one command; ShortcutKeys is a Keys flag value where modifier bits are
  ''' combined with a key.
  ''' </summary>
  Friend Class MenuDefinition
    Property MenuName As MenuName
    Property DisplayName As String
    Property ImageName As String
    Property ShortcutKeys As Keys
  End Class

  Friend Class MenuDefinitionList
    ''' <summary>
    ''' After construction every MenuName member has exactly one entry, so indexing by any member
    ''' finds a definition.
    ''' </summary>
    Friend dictionary As New Dictionary(Of MenuName, MenuDefinition)
    Friend Sub New()
      Add(MenuName.ViewRubberZoom, "Rubber Band Zoom", "msViewRubberBandZoom", Keys.F2)
      Add(MenuName.ViewRestoreFull, "Restore Full Zoom", "msViewRestoreFullView", Keys.F3)
      Add(MenuName.ViewPreviousZoom, "Previous Zoom", "msViewPreviousZoom")
      ' Or sets the Shift modifier bit, so Shift+F2 zooms in while plain F2 above starts the
      ' rubber band zoom.
      Add(MenuName.ViewZoomIn, "Zoom In One Step", "msViewZoomInOneStep", Keys.F2 Or Keys.Shift)
      Add(MenuName.ViewZoomOut, "Zoom Out One Step", "msViewZoomOutOneStep", Keys.F3 Or Keys.Shift)
      Add(MenuName.ViewPan, "Pan", "msViewPan", Keys.F10)
      Add(MenuName.ViewRotate, "Rotate 3D View", "msRotate3DView")
      Add(MenuName.ViewRefreshWindow, "Refresh Window", "msViewRefreshWindow", Keys.W Or Keys.Shift Or Keys.Control)
      Add(MenuName.ViewRefresh, "Refresh View", "msViewRefreshView", Keys.V Or Keys.Shift Or Keys.Control)

      Add(MenuName.DefineSoilProfile, "Soil Profile...", "")
      Add(MenuName.DefineObjectTags, "Bridge Object Tags...", "")
      Add(MenuName.DefineLocations, "Model Locations...", "")

      Add(MenuName.AssignSoilProfile, "Soil Profile...", "")
      Add(MenuName.AssignObjectTags, "Bridge Object Tags...", "")
      Add(MenuName.AssignSprings, "Springs...", "")
      Add(MenuName.AssignLocations, "Model Locations...", "")

      Add(MenuName.TemplateShallowFooting, "Shallow Footings", "")
      Add(MenuName.TemplateIsolatedFooting, "Isolated Footing...", "")
      Add(MenuName.TemplateCombinedFooting, "Combined Footing...", "")
      Add(MenuName.TemplateDeepFooting, "Deep Footings", "")
      Add(MenuName.TemplatePilePier, "Pile Pier...", "")
      Add(MenuName.TemplatePileGroup, "Pile Group...", "")
      Add(MenuName.TemplateShaft, "Shaft...", "")
      Add(MenuName.TemplateCaisson, "Caisson...", "")

      Add(MenuName.CustomToolbars, "Customize Toolbars...", "msOptionsCustomizeToolbars")
      Add(MenuName.ResetToolbars, "Reset Default Toolbars...", "msOptionsResetDefaultToolbars")

      Add(MenuName.Help, "BriviNor Help...", "msHelpDetailer", Keys.F1)
      Add(MenuName.Documentation, "Documentation...", "msHelpDocumentation")
      Add(MenuName.Update, "Check Update...", "msHelpUpdate")
      Add(MenuName.About, "About BriviNor...", "msHelpAbout")
      Add(MenuName.Language, "Change Language...", "msHelpLanguage", Keys.L Or Keys.Control)
    End Sub

    ''' <summary>
    ''' Dictionary.Add throws ArgumentException on a repeated key, so adding the same MenuName twice
    ''' fails construction; an omitted shortcut defaults to Keys.None.
    ''' </summary>
    Private Sub Add(MenuName As MenuName, DisplayName As String, ImageName As String, Optional ShortcutKeys As Keys = Keys.None)
      dictionary.Add(MenuName, New MenuDefinition With {.MenuName = MenuName, .DisplayName = DisplayName, .ImageName = ImageName, .ShortcutKeys = ShortcutKeys})
    End Sub
  End Class

#End Region

End Module
