''' <summary>
''' Flexibility of a pylon foundation: Standard is the rigidly held (fixed) foundation, the first
''' foundation type (value 0, as ePierFoundationTypes.Fixed).
''' </summary>
Public Enum eFlexibility
    Standard = 0
End Enum
