''' <summary>
''' The subregions' sequences as they stood before holes were recognised (sohs) and as they stand
''' while hanging entities are removed (s_now).
''' </summary>
Module modNEWFORM

    Public Structure Type_Subregion_Original_Holes
        Public nseq As Integer
        Public seq() As Type_Sequence
    End Structure

End Module
