Option Strict On
Option Explicit On

''' <summary>
''' Material type
''' </summary>
''' <remarks></remarks>
Public Enum eMaterialTypes 'same as cmat eZENLELIXPrimaryMaterialFac
    ''' <summary>
    ''' Starts at one; an unset value of zero matches no material type.
    ''' </summary>
    Steel = 1 'ZENLELIX eMatType.Steel
    Concrete = 2 'ZENLELIX.eMatType.Concrete

End Enum
