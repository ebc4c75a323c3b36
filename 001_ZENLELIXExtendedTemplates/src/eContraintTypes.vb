Option Strict On
Option Explicit On
''' <summary>
''' Stores Constraints Types
''' </summary>
''' <remarks></remarks>
Public Enum eContraintTypes
    ''' <summary>
    ''' Body is explicitly one; zero is not a named member.
    ''' </summary>
    Body = 1
End Enum
