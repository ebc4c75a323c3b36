Option Strict Off
Option Explicit On

Module modCAL_ANGLE
    ''' <summary>
    ''' Reports the largest and smallest corner angle over all elements. With num_elements = 0,
    ''' angmax returns -1.0E+32 and angmin returns +1.0E+32.
    ''' </summary>
    Public Function calc_angles(ByRef large_angle_lowest_limit As Double, ByRef small_angle_largest_limit As Double, ByRef nodes() As Type_Node, ByRef elements() As Type_Element, ByRef num_elements As Integer, ByRef angmax As Double, ByRef angmin As Double) As Boolean
        '
        '       Function calc_angles
        '
        '       Purpose:  calculate messed elements can do mesh quality gradual processing
        '
        '       Global Variables Accessed:		Variable		Type		Use
        '                               nodes,elements are read
        '      If successful completion, function returns TRUE
        'FUNCTION BODY
        'find mesh quality
        Dim maximum_angle As Double = -1.0E+32 'initialization of the max grid angle
        ' These extremes act as sentinels, so the first element's real angles always replace them.
        Dim minimum_angle As Double = +1.0E+32 'initialization of the min grid angle
        Dim x1, y1 As Double
        Dim x2, y2 As Double
        Dim x3, y3 As Double
        Dim x4, y4 As Double
        Dim i As Integer
        Dim angle1, angle2, angle3, angle4 As Double
        Dim success As Boolean
        ' # assume success
        success = True
        '===============================================
        '              i-th quadrilateral
        For i = 1 To num_elements
            ' Nodes 1 to 4 are taken in order around the element; each d_angle call below passes
            ' the corner first and its two neighbours after.
            x1 = nodes(elements(i).node1).x
            y1 = nodes(elements(i).node1).y
            x2 = nodes(elements(i).node2).x
            y2 = nodes(elements(i).node2).y
            x3 = nodes(elements(i).node3).x
            y3 = nodes(elements(i).node3).y
            x4 = nodes(elements(i).node4).x
            y4 = nodes(elements(i).node4).y
            'angle 1 is between the segment 41 and 12
            angle1 = d_angle(x1, y1, x2, y2, x4, y4)
            'angle 2 is between the segment 12 and 23
            angle2 = d_angle(x2, y2, x3, y3, x1, y1)
            'angle 3 is between the segment 23 and 34
            angle3 = d_angle(x3, y3, x4, y4, x2, y2)
            'angle 4 is between the segment 34 and 41
            angle4 = d_angle(x4, y4, x1, y1, x3, y3)
            ' A single distorted element is enough to set either result.
            If maximum_angle < angle1 Then maximum_angle = angle1
            If maximum_angle < angle2 Then maximum_angle = angle2
            If maximum_angle < angle3 Then maximum_angle = angle3
            If maximum_angle < angle4 Then maximum_angle = angle4
            If minimum_angle > angle1 Then minimum_angle = angle1
            If minimum_angle > angle2 Then minimum_angle = angle2
            If minimum_angle > angle3 Then minimum_angle = angle3
            If minimum_angle > angle4 Then minimum_angle = angle4
        Next
        angmax = maximum_angle
        angmin = minimum_angle
        If Not success Then
            Dim msg As String = "Unsuccessful completion of calc_ang.c"
            messegef(msg)
        End If
        Return success
    End Function
End Module
