''' <summary>
''' Kinds of drawn view items; Ghost is set to 0 and the rest follow as 1 to 6.
''' </summary>
Public Enum ViewItemTypes
    Ghost = 0
    Invisible
    GenCaption
    GenLine
    GenDimLine
    GenOutLine
    GenSection
End Enum
