' Stands in for the main program's data types (CSIMDIForm.SAP2000Form): the structures that its
' dialogs (017_SAP2000UI) exchange with the program through SAPData and the callbacks, with the
' members the dialogs use.
Public Class SAP2000Form

    Public Enum Axis
        X = 1
        Y = 2
        Z = 3
    End Enum

    Public Structure ANALYSISCASEARRAY
        Public Name As String
    End Structure

    Public Structure CABLEPROPERTYARRAY
        Public Name As String
    End Structure

    Public Structure COMBOARRAY
        Public Name As String
    End Structure

    Public Structure CONSTRAINTARRAY
        Public Name As String
    End Structure

    Public Structure COORDSYSTEMARRAY
        Public Name As String
    End Structure

    Public Structure DesignRequestTYP
        Public Name As String
    End Structure

    Public Structure GROUPARRAY
        Public Name As String
    End Structure

    Public Structure LOADPATTERNARRAY
        Public Name As String
    End Structure

    Public Structure NLLINKFDPROPARRAY
        Public Name As String
    End Structure

    Public Structure NLLINKPROPARRAY
        Public Name As String
    End Structure

    Public Structure PATTERNARRAY
        Public Name As String
    End Structure

    Public Structure SECTIONARRAY
        Public Name As String
    End Structure

    Public Structure SHELLSECTIONARRAY
        Public Name As String
    End Structure

    Public Structure SOLIDPROPERTYARRAY
        Public Name As String
    End Structure

    Public Structure S_AREAOBJECTS
        Public Name As String
    End Structure

    Public Structure S_BridgeLayout
        Public Name As String
    End Structure

    Public Structure S_BridgeMiscParameters
        Public Name As String
    End Structure

    Public Structure S_FrameHingeAssign
        Public Name As String
    End Structure

    Public Structure S_Hinge
        Public Name As String
    End Structure

    Public Structure S_HingeOverwrites
        Public Name As String
    End Structure

    Public Structure S_HingeProp
        Public Name As String
    End Structure

    Public Structure S_LINEOBJECTS
        Public Name As String
    End Structure

    Public Structure S_LoadPatternObjectAssignData
        Public Name As String
    End Structure

    Public Structure S_Material
        Public Name As String
    End Structure

    Public Structure S_NLLINKOBJECTS
        Public Name As String
    End Structure

    Public Structure S_POINTOBJECTS
        Public Name As String
    End Structure

    Public Structure S_SOLIDOBJECTS
        Public Name As String
    End Structure

    Public Structure S_ShellEdgeRelease
        Public Name As String
    End Structure

    Public Structure S_TendonLayoutData
        Public Name As String
    End Structure

    Public Structure S_TendonLoad
        Public Name As String
    End Structure

    Public Structure S_TendonPickData
        Public Name As String
    End Structure

    Public Structure S_WaveOverwrite
        Public Name As String
    End Structure

    Public Structure S_WindOverwrite
        Public Name As String
    End Structure

    Public Structure TENDONPROPERTYARRAY
        Public Name As String
    End Structure

    Public Structure TYDefLoad
        Public Name As String
    End Structure

    Public Structure TYELEMTEMP
        Public Name As String
    End Structure

    Public Structure TYFFireProofing
        Public Name As String
    End Structure

    Public Structure TYFFixity
        Public Name As String
    End Structure

    Public Structure TYFMass
        Public Name As String
    End Structure

    Public Structure TYFModifier
        Public Name As String
    End Structure

    Public Structure TYFOffset
        Public Name As String
    End Structure

    Public Structure TYFSpring
        Public Name As String
    End Structure

    Public Structure TYPDFORCE
        Public Name As String
    End Structure

    Public Structure TYPOINTELEMENT
        Public Name As String
    End Structure

    Public Structure TYPTLoad
        Public Name As String
    End Structure

    Public Structure TYPanelZone
        Public Name As String
    End Structure

    Public Structure TYSSpring
        Public Name As String
    End Structure

    Public Structure TYShModifier
        Public Name As String
    End Structure

    Public Structure TYSpring
        Public Name As String
    End Structure

    Public Structure TYTFLoad
        Public Name As String
    End Structure

    Public Structure TYVectorSpecification
        Public Name As String
    End Structure

End Class
