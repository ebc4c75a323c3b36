''' <summary>
''' Run-wide settings that the mesh modules read by their short names; they stand in modQB's
''' xGlobal and modMesh's Dimensions.
''' </summary>
Module modGlobal

    ''' <summary>True when no message box may be shown.</summary>
    Friend ReadOnly Property Silent As Boolean
        Get
            Return xGlobal.Silent
        End Get
    End Property

    Friend ReadOnly Property ProgramForRelease As Boolean
        Get
            Return xGlobal.ProgramForRelease
        End Get
    End Property

    ''' <summary>The length tolerance set by Class1.initialize (modMesh.Dimensions.LengthTol).</summary>
    Friend ReadOnly Property LengthTol As Double
        Get
            Return Dimensions.LengthTol
        End Get
    End Property

End Module
