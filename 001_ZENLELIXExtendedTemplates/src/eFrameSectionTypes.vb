''' <summary>
''' Frame section shapes
''' </summary>
Public Enum eFrameSectionTypes
    ''' <summary>
    ''' Values follow declared order from zero; reordering changes their underlying values.
    ''' </summary>
    Rectanglular
    Circular
    CircularHollow
    RectangularHollow
End Enum
