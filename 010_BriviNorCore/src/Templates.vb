' Lists the model templates, each tagged with Description text for display, with DefaultTemplate
' first at value 0.
Imports System.ComponentModel

Public Enum Templates
    <Description("Default")> DefaultTemplate
    <Description("Isolated Footing")> IsolatedFooting
    <Description("Combined Footing")> CombinedFooting
    <Description("Pile Cap")> PileCap
    <Description("Batter Pile")> PileBatter
    <Description("Pile Pier")> PilePier
    <Description("Shaft")> Shaft
End Enum
