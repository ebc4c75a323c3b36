''' <summary>
''' Copies of the input kept by Quad_Build so that every retry starts again from the data as it
''' was given, and the C-style string copy used throughout the mesher.
''' </summary>
Module modORI_SAVE

    ''' <summary>
    ''' strcpy: dest becomes a copy of src (never the same array). A Nothing src gives an empty
    ''' name.
    ''' </summary>
    Public Sub StrCpy(ByRef dest() As Char, ByVal src() As Char)
        If src Is Nothing Then
            dest = New Char() {}
        Else
            dest = CType(src.Clone, Char())
        End If
    End Sub

    Public Sub StrCpy(ByRef dest() As Char, ByVal src As String)
        If src Is Nothing Then src = ""
        dest = src.ToCharArray
    End Sub

    Public Sub StrCpy(ByRef dest As String, ByVal src As String)
        If src Is Nothing Then src = ""
        dest = src
    End Sub

    Public Sub StrCpy(ByRef dest As String, ByVal src() As Char)
        If src Is Nothing Then dest = "" Else dest = New String(src)
    End Sub

    ''' <summary>
    ''' Saves deep copies of the whole points, entities and subregions arrays (every slot, so the
    ''' room kept for points and entities added later is saved too).
    ''' </summary>
    Public Function save_original_data(ByRef num_points As Integer, ByRef points() As Type_Point, ByRef original_points() As Type_Point,
                                       ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef original_entities() As Type_Entity,
                                       ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef original_subregions() As Type_Subregion) As Boolean
        Try
            original_points = CopyPoints(points)
            original_entities = CopyEntities(entities)
            original_subregions = CopySubregions(subregions)
            Return True
        Catch ex As OutOfMemoryException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Puts fresh copies of the saved arrays back, so the saved data stay as they were for a
    ''' later retry. The counts are restored by the caller.
    ''' </summary>
    Public Sub restore_original_data(ByRef num_points As Integer, ByRef points() As Type_Point, ByRef original_points() As Type_Point,
                                     ByRef num_entities As Integer, ByRef entities() As Type_Entity, ByRef original_entities() As Type_Entity,
                                     ByRef num_subregions As Integer, ByRef subregions() As Type_Subregion, ByRef original_subregions() As Type_Subregion)
        points = CopyPoints(original_points)
        entities = CopyEntities(original_entities)
        subregions = CopySubregions(original_subregions)
    End Sub

    Private Function CopyPoints(src() As Type_Point) As Type_Point()
        If src Is Nothing Then Return Nothing
        Dim c(UBound(src)) As Type_Point
        For i = 0 To UBound(src)
            c(i) = src(i).Clone
        Next
        Return c
    End Function

    Private Function CopyEntities(src() As Type_Entity) As Type_Entity()
        If src Is Nothing Then Return Nothing
        Dim c(UBound(src)) As Type_Entity
        For i = 0 To UBound(src)
            c(i) = src(i).Clone
        Next
        Return c
    End Function

    ''' <summary>
    ''' Type_Subregion.Clone resizes seq to the global limit, so the copy is made here field by
    ''' field to keep each array's own size.
    ''' </summary>
    Private Function CopySubregions(src() As Type_Subregion) As Type_Subregion()
        If src Is Nothing Then Return Nothing
        Dim c(UBound(src)) As Type_Subregion
        For i = 0 To UBound(src)
            c(i) = src(i)
            If src(i).name_before_cad_processing IsNot Nothing Then c(i).name_before_cad_processing = CType(src(i).name_before_cad_processing.Clone, Char())
            If src(i).ent_name IsNot Nothing Then c(i).ent_name = CType(src(i).ent_name.Clone, String())
            If src(i).seq IsNot Nothing Then
                c(i).seq = CType(src(i).seq.Clone, Type_Sequence())
                For j = 0 To UBound(src(i).seq)
                    c(i).seq(j) = src(i).seq(j).Clone
                Next
            End If
        Next
        Return c
    End Function

End Module
