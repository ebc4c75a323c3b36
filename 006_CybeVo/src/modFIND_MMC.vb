''' <summary>
''' Finds the bounding box of the points and checks that every node lies inside it within a margin.
''' find_max_min_coords supplies the Xmin to Ymax bounds that nodes_inside_domain takes; the fields
''' i, nodes_inside and eps are working state of nodes_inside_domain.
''' </summary>
Friend Module modFIND_MMC

#Region "Private Variables"

    Private i As Integer
    Private nodes_inside As Boolean
    Private eps As Double

#End Region ' Private Variables

#Region "Public Methods"

    Public Sub find_max_min_coords(ByRef num_points As Integer, ByRef points() As Type_Point, ByRef Xmin As Double, ByRef Xmax As Double, ByRef Ymin As Double, ByRef Ymax As Double)
        Dim i As Integer

        '===========================================================================================================================
        ' PURPOSE  TO FIND MAXIMUM AND MINIMUM COORDINATES.
        '===========================================================================================================================

        Xmin = 1.0E+32
        ' Sentinels let the first point set every bound; with num_points 0 they come back
        ' unchanged, so Xmin exceeds Xmax.
        Ymin = 1.0E+32
        Xmax = -1.0E+32
        Ymax = -1.0E+32

        For i = 1 To num_points
            If Xmin > points(i).x Then Xmin = points(i).x
            If Ymin > points(i).y Then Ymin = points(i).y
            If Xmax < points(i).x Then Xmax = points(i).x
            If Ymax < points(i).y Then Ymax = points(i).y
        Next i

    End Sub

    Public Function nodes_inside_domain(ByRef num_nodes As Integer, ByRef nodes() As Type_Node, ByRef Xmin As Double, ByRef Xmax As Double, ByRef Ymin As Double, ByRef Ymax As Double) As Boolean
        '===========================================================================================================================
        ' PURPOSE  TO CHECK IF ALL NODES LIE WITHIN THE DOMAIN.
        '===========================================================================================================================

        eps = Math.Abs(Xmax - Xmin) * 0.01#
        ' The margin is 1% of the larger extent; a box 200 wide and 50 high gives eps 2, so x from
        ' Xmin - 2 to Xmax + 2 is accepted.
        If eps < Math.Abs(Ymax - Ymin) * 0.01# Then
            eps = Math.Abs(Ymax - Ymin) * 0.01#
        End If

        nodes_inside = True

        ' Every node is checked even after a failure, and each broken bound calls
        ' print_error_message, so one node can report twice.
        For i = 1 To num_nodes
            If nodes(i).x < Xmin - eps Then
                print_error_message(i, nodes(i), Xmin, Xmax, Ymin, Ymax)
                nodes_inside = False
            End If
            If nodes(i).x > Xmax + eps Then
                print_error_message(i, nodes(i), Xmin, Xmax, Ymin, Ymax)
                nodes_inside = False
            End If

            If nodes(i).y < Ymin - eps Then
                print_error_message(i, nodes(i), Xmin, Xmax, Ymin, Ymax)
                nodes_inside = False
            End If
            If nodes(i).y > Ymax + eps Then
                print_error_message(i, nodes(i), Xmin, Xmax, Ymin, Ymax)
                nodes_inside = False
            End If
        Next i

        nodes_inside_domain = nodes_inside

    End Function

    Public Sub print_error_message(ByRef i As Integer, ByRef node As Type_Node, ByRef Xmin As Double, ByRef Xmax As Double, ByRef Ymin As Double, ByRef Ymax As Double)
        Dim buffer As String

        MessegeF1(buffer)

    End Sub

#End Region ' Public Methods

End Module
