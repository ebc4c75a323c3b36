' Lists the display styles for a grid editor, from plain to property-grid and table forms.
Namespace UI

    Public Enum ZENLELIXGridEditorStyles
        Normal
        PropertyGridSimple
        PropertyGridHiararichal
        TableDisplay
        TableEditable
        TableEditableFixedRows
    End Enum

End Namespace
