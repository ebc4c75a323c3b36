''' <summary>
''' Holds the identifiers and fixed metadata for the application's menu commands. MenuName names
''' each command, and MenuDefinition carries a command's display label, image key and shortcut keys.
''' MenuDefinitionList fills a dictionary keyed by MenuName once, in its constructor, so callers
''' look up a command's metadata by its enum value. ToolbarName gives the toolbar groups explicit
''' numbers from 0 to 3.
''' </summary>
Friend Module MenuDefinitions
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
    '--------------------------------------------------------------------------------------------------
    DefineSoilProfile
    DefineObjectTags
    DefineLocations
    '--------------------------------------------------------------------------------------------------
    AssignSoilProfile
    AssignObjectTags
    AssignSprings
    AssignLocations
    '--------------------------------------------------------------------------------------------------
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
    '--------------------------------------------------------------------------------------------------
    Help
    Documentation
    Update
    About
    '--------------------------------------------------------------------------------------------------
    Language
  End Enum
  '-
  Friend Enum ToolbarName
    ''' <summary>
    ''' The values are set explicitly, so reordering the members does not change their numbers.
    ''' </summary>
    View = 0
    Define = 1
    Assign = 2
    Options = 3
  End Enum
  '-
  Friend Class MenuDefinition
    Public Property MenuName As MenuName
    Public Property DisplayName As String
    ''' <summary>
    ''' Empty for the Define, Assign and Template commands, which are registered without an image
    ''' key.
    ''' </summary>
    Public Property ImageName As String
    ''' <summary>
    ''' Zero, which is Keys.None, when a command is registered without a shortcut; combined
    ''' shortcuts are built with Or, as in Control Or Shift Or W.
    ''' </summary>
    Public Property ShortcutKeys As Keys
  End Class
  '-
  Friend Class MenuDefinitionList
    ''' <summary>
    ''' Dictionary.Add throws on a duplicate key, so each MenuName can be registered only once; the
    ''' constructor adds exactly one entry for each of the 31 MenuName members.
    ''' </summary>
    Friend dictionary As New Dictionary(Of MenuName, MenuDefinition)
    Friend Sub New()
      ' The calls below have no leading dot, so they resolve to this class's private Add helper
      ' rather than to the dictionary's Add, and the With block does not affect them.
      With dictionary
        Add(MenuName.ViewRubberZoom, "Rubber Band Zoom", "msViewRubberBandZoom", Keys.F2)
        Add(MenuName.ViewRestoreFull, "Restore Full Zoom", "msViewRestoreFullView", Keys.F3)
        Add(MenuName.ViewPreviousZoom, "Previous Zoom", "msViewPreviousZoom")
        Add(MenuName.ViewZoomIn, "Zoom In One Step", "msViewZoomInOneStep", Keys.Shift Or Keys.F2)
        Add(MenuName.ViewZoomOut, "Zoom Out One Step", "msViewZoomOutOneStep", Keys.Shift Or Keys.F3)
        Add(MenuName.ViewPan, "Pan", "msViewPan", Keys.F10)
        Add(MenuName.ViewRotate, "Rotate 3D View", "msRotate3DView")
        Add(MenuName.ViewRefreshWindow, "Refresh Window", "msViewRefreshWindow", Keys.Control Or Keys.Shift Or Keys.W)
        Add(MenuName.ViewRefresh, "Refresh View", "msViewRefreshView", Keys.Control Or Keys.Shift Or Keys.V)
        ' Define and Assign entries share labels such as "Soil Profile...", so only the MenuName
        ' key tells them apart.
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
        Add(MenuName.Language, "Change Language...", "msHelpLanguage", Keys.Control Or Keys.L)
      End With
    End Sub
    '-
    Private Sub Add(MenuName As MenuName, DisplayName As String, ImageName As String, Optional ShortcutKeys As Keys = Nothing)
      ' Wraps the arguments in a new MenuDefinition and stores it under its own MenuName. When no
      ' ShortcutKeys argument is given, the optional default of Nothing becomes zero for the Keys
      ' enum.
      dictionary.Add(
        MenuName,
        New MenuDefinition With {
            .MenuName = MenuName, .DisplayName = DisplayName, .ImageName = ImageName, .ShortcutKeys = ShortcutKeys
            }
        )
    End Sub
  End Class
End Module
