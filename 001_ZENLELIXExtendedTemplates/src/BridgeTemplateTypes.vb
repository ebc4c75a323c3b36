Option Strict On
Option Explicit On
''' <summary>
''' Enumeration with bridge templates
''' </summary>
Public Enum BridgeTemplateTypes
    ''' <summary>
    ''' The only template, value zero, so it is also the default.
    ''' </summary>
    CableStayedTwoTowers
End Enum
