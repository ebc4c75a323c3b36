' Prepares the geometry model for meshing. service1 resolves each entity's start, end and centre
' points by name and measures lines and arcs. It turns circles given by a third point into
' centre-defined circles and snaps slightly uneven arc ends onto a single radius. It then calls
' assign_steps for each entity to fix its step size and segment count, against a minimum step
' taken from the model's bounding box. Finally it drops every point whose name begins with "M" and
' renumbers the point indices held by entities. service1 returns False at the first entity it
' cannot resolve, and entities already processed stay updated.
Option Explicit On

Imports CybeVo.modDataStructures
Imports CybeVo.modT_POINTS
Imports CybeVo.modESD
Imports CybeVo.modD_ANGLE
Imports CybeVo.modT_CDTE
Imports CybeVo.modORI_SAVE

Module modARCSERV1
    ''' <summary>
    ''' assign_steps caps an arc's step at its radius divided by this ratio, so the step is at most
    ''' a quarter of the radius.
    ''' </summary>
    Const MIN_RATIO_RADIUS_TO_STEP = 4.0#
    ''' <summary>
    ''' The minimum step is this fraction of the larger bounding-box side, so a 200 by 50 box gives
    ''' a minimum of 0.2.
    ''' </summary>
    Public Const RELATIVE_DIST_MIN As Double = 0.001
    ''' <summary>
    ''' Returns True once every entity is resolved and all point indices are renumbered. num_points
    ''' and points change in place: centre points can be appended and points are removed. The
    ''' caller's points array must therefore have room for appended centres.
    ''' </summary>
    Function service1(ByRef num_points As Integer, ByRef points() As Type_Point,
             ByRef num_entities As Integer, ByRef entities() As Type_Entity,
             ByRef Xmin As Double, ByRef Xmax As Double,
             ByRef Ymin As Double, ByRef Ymax As Double,
             ByRef dist_min As Double) As Boolean

        Dim ip_center_x As Double
        Dim ip_center_y As Double
        Dim line_equation_a As Double
        Dim line_equation_c As Double
        Dim xa As Double
        Dim ya As Double
        Dim xb As Double
        Dim yb As Double
        Dim xo As Double
        Dim yo As Double
        Dim Det_ABC As Double
        Dim Det_ABA As Double
        Dim Det_CBA As Double
        Dim xoOmy As Double
        Dim xmOmy As Double
        Dim xmOmx As Double
        Dim ymOmy As Double
        Dim dist_add1 As Double
        Dim dist_add2 As Double

        Dim kk As Integer
        ' Static locals keep their values between calls, and each one is assigned before it is
        ' read within a call.
        Static xm As Double
        Static ym As Double
        Static hyp As Double
        Dim char5 As String
        Static mesh_ent As Integer
        Static kctr As Integer
        Static ip_start As Integer
        Static ip_end As Integer
        Static ip_center As Integer
        Static angle As Double
        Static ent_len As Double
        Static Hyp_s1 As Double
        Static Hyp_s2 As Double
        Static center_ratio As Double
        Static dist_Hyp As Double
        Static Arc_TOLL_RELATWE As Double
        Static TOLL_CIRC_perim_ent As Double
        Static rad_cd As Double
        Static ang_end_1 As Double
        Static PointOnArc1 As Double

        ' The box found here sets the scale for dist_min and is passed on to assign_steps.
        XYmaxmin(num_points, points, num_entities, entities, Xmin, Ymin, Xmax, Ymax)

        xm = Xmax - Xmin
        ym = Ymax - Ymin
        If xm > ym Then
            hyp = xm
        Else
            hyp = ym
        End If

        dist_min = hyp * RELATIVE_DIST_MIN
        For mesh_ent = 1 To num_entities
            entities(mesh_ent).radius = 0.0#
            ip_start = entities(mesh_ent).ip_start
            ip_end = entities(mesh_ent).ip_end
            ip_center = entities(mesh_ent).ip_center
            angle = entities(mesh_ent).angle
            ent_len = entities(mesh_ent).ent_len

            ' The fields just read are reset, so a non-arc entity writes back ip_center 0 and
            ' angle 0 at label 4100. An entity that is neither a line nor an arc keeps its stored
            ' ent_len.
            ip_start = 0
            ip_end = 0
            ip_center = 0
            angle = 0.0#
            char5 = Trim(New String(entities(mesh_ent).original_name))
            ' An entity with a blank original name takes its current name as its original name.
            If strLen(char5) < 1 Then
                StrCpy(entities(mesh_ent).original_name, entities(mesh_ent).name)
            End If

            ' A linear scan that stops as soon as both ends are known. If the loop runs past
            ' num_points, one of the two names matched no point and service1 fails.
            For kctr = 1 To num_points
                If Not strcmp(New String(points(kctr).name), New String(entities(mesh_ent).start_point)) Then
                    ip_start = kctr
                End If
                If Not strcmp(New String(points(kctr).name), New String(entities(mesh_ent).end_point)) Then
                    ip_end = kctr
                End If
                If ip_start <> 0 And ip_end <> 0 Then
                    Exit For
                End If
            Next kctr
            If kctr > num_points Then
                service1 = False
                Exit Function
            End If

            If entities(mesh_ent).Entity_Type = Enum_Entity_Type.LINE_ENTITY Then
                ent_len = Hypot(points(ip_end).y - points(ip_start).y, points(ip_end).x - points(ip_start).x)
            End If
            ' A line given by a segment count gets a step size instead. The length is inflated by
            ' sqrt(MACHEPS), so length 10 with 4 segments gives a step just over 2.5. Counts below
            ' 1 become 1.
            If entities(mesh_ent).Step_Definition = Enum_Step_Definition.SEGMENTS_DEFINED And entities(mesh_ent).Entity_Type = Enum_Entity_Type.LINE_ENTITY Then
                If (entities(mesh_ent).num_segments < 1) Then entities(mesh_ent).num_segments = 1
                entities(mesh_ent).step_size = (1.0# + sqrt(MACHEPS)) * ent_len / entities(mesh_ent).num_segments
                entities(mesh_ent).Step_Definition = Enum_Step_Definition.STEP_DEFINED
            End If

            ' Only clockwise and counter-clockwise arcs continue; every other entity skips to the
            ' write-back at 4100.
            If (entities(mesh_ent).Entity_Type <> Enum_Entity_Type.CCWA_ENTITY) And (entities(mesh_ent).Entity_Type <> Enum_Entity_Type.CWA_ENTITY) Then GoTo 4100

            ' An arc's cd_point must name an existing point. With THIRD_POINT it is a point on the
            ' circle; otherwise distances from it are taken as radii.
            For kctr = 1 To num_points
                If Not strcmp(New String(points(kctr).name), New String(entities(mesh_ent).cd_point)) Then
                    entities(mesh_ent).ip_center = kctr
                    Exit For
                End If
            Next kctr
            If kctr > num_points Then
                service1 = False
                Exit Function
            End If

            ' The centre O solves (P-A)·O = (|P|²-|A|²)/2 and (P-B)·O = (|P|²-|B|²)/2 by Cramer's
            ' rule, where A and B are the arc ends and P the third point. For A=(1,0), B=(-1,0),
            ' P=(0,1), the determinant is -2 and both numerators are 0, so the centre is (0,0) and
            ' the radius is 1.
            If entities(mesh_ent).Circle_Definition = Enum_Circle_Definition.THIRD_POINT Then
                xa = points(ip_start).x
                ya = points(ip_start).y
                xb = points(ip_end).x
                yb = points(ip_end).y
                ip_center_x = points(entities(mesh_ent).ip_center).x
                ip_center_y = points(entities(mesh_ent).ip_center).y
                xoOmy = ip_center_x - xa
                xmOmy = ip_center_y - ya
                xmOmx = ip_center_x - xb
                ymOmy = ip_center_y - yb
                line_equation_a = (ip_center_x * ip_center_x - xa * xa +
                      ip_center_y * ip_center_y - ya * ya) / 2.0#
                line_equation_c = (ip_center_x * ip_center_x - xb * xb +
                      ip_center_y * ip_center_y - yb * yb) / 2.0#
                Det_ABC = xoOmy * ymOmy - xmOmy * xmOmx
                Det_ABA = line_equation_a * ymOmy - xmOmy * line_equation_c
                Det_CBA = xoOmy * line_equation_c - line_equation_a * xmOmx
                ' A determinant near zero means the three points are almost collinear, so no
                ' circle fits and service1 fails.
                If Math.Abs(Det_ABC) < (100.0# * sqrt(MACHEPS)) Then
                    service1 = False
                    Exit Function
                End If
                ' The entity is now centre-defined, so a later pass through service1 skips this
                ' branch for it.
                entities(mesh_ent).Circle_Definition = Enum_Circle_Definition.center_point
                xo = Det_ABA / Det_ABC
                yo = Det_CBA / Det_ABC
                entities(mesh_ent).radius = Hypot(ya - yo, xa - xo)
                ' An existing point lying within sqrt(MACHEPS) times the radius of the computed
                ' centre is reused. Otherwise the centre is appended as a new point named "Pac"
                ' plus the zero-padded new count.
                For ip_center = 1 To num_points
                    center_ratio = Hypot(yo - points(ip_center).y, xo - points(ip_center).x) / entities(mesh_ent).radius
                    If center_ratio < (1.0# * sqrt(MACHEPS)) Then Exit For
                Next ip_center
                If ip_center > num_points Then
                    num_points += 1
                    points(num_points).x = xo
                    points(num_points).y = yo
                    points(num_points).name = "Pac" + AddZerosInString(num_points, 5)
                    kk = num_points
                Else
                    kk = ip_center
                End If
                entities(mesh_ent).ip_center = kk
                ' cd_point now names the centre point, in line with the new circle definition.
                StrCpy(entities(mesh_ent).cd_point, points(kk).name)
            End If

            dist_add1 = points(ip_start).x - points(entities(mesh_ent).ip_center).x
            dist_add2 = points(ip_start).y - points(entities(mesh_ent).ip_center).y
            Hyp_s1 = Hypot(dist_add1, dist_add2)
            dist_add1 = points(ip_end).x - points(entities(mesh_ent).ip_center).x
            dist_add2 = points(ip_end).y - points(entities(mesh_ent).ip_center).y
            Hyp_s2 = Hypot(dist_add1, dist_add2)
            ' The radius is the mean distance from the centre to the two ends. A radius under
            ' 10*sqrt(MACHEPS), in absolute units, fails.
            entities(mesh_ent).radius = (Hyp_s1 + Hyp_s2) / 2.0#
            If entities(mesh_ent).radius < (10.0# * sqrt(MACHEPS)) Then
                service1 = False
                Exit Function
            End If
            ' The two end distances may differ by at most 0.4 percent of the radius. With
            ' distances 10 and 10.03, the radius is 10.015 and the ratio is about 0.003, so the
            ' arc is kept and its ends are snapped below.
            dist_Hyp = Math.Abs(Hyp_s1 - Hyp_s2) / entities(mesh_ent).radius
            Arc_TOLL_RELATWE = 4.0E-03
            TOLL_CIRC_perim_ent = 10.0# * sqrt(MACHEPS)
            If dist_Hyp > Arc_TOLL_RELATWE Then
                service1 = False
                Exit Function
            End If
            'Its aligned sometimes and has to be moved to the circle
            If (dist_Hyp < Arc_TOLL_RELATWE And dist_Hyp > TOLL_CIRC_perim_ent) Then
                ' Both ends move along their own rays from the centre to the mean radius, keeping
                ' their angles. These are shared points, so every entity that uses them sees the
                ' new coordinates.
                rad_cd = (Hyp_s1 + Hyp_s2) / 2.0#
                ang_end_1 = Atan2(points(ip_start).y - points(entities(mesh_ent).ip_center).y, points(ip_start).x - points(entities(mesh_ent).ip_center).x)
                PointOnArc1 = Atan2(points(ip_end).y - points(entities(mesh_ent).ip_center).y, points(ip_end).x - points(entities(mesh_ent).ip_center).x)
                points(ip_start).x = points(entities(mesh_ent).ip_center).x + rad_cd * Math.Cos(ang_end_1)
                points(ip_start).y = points(entities(mesh_ent).ip_center).y + rad_cd * Math.Sin(ang_end_1)
                points(ip_end).x = points(entities(mesh_ent).ip_center).x + rad_cd * Math.Cos(PointOnArc1)
                points(ip_end).y = points(entities(mesh_ent).ip_center).y + rad_cd * Math.Sin(PointOnArc1)
            End If
            ip_center = entities(mesh_ent).ip_center
            angle = d_angle(points(ip_center).x, points(ip_center).y,
                        points(ip_start).x, points(ip_start).y,
                        points(ip_end).x, points(ip_end).y)
            ' A clockwise arc uses 2π minus the d_angle value.
            If entities(mesh_ent).Entity_Type = Enum_Entity_Type.CWA_ENTITY Then
                angle = (2 * PI) - angle
            End If
            entities(mesh_ent).angle_start = Atan2(points(ip_start).y - points(ip_center).y, points(ip_start).x - points(ip_center).x)
            ' Arc length is radius times angle, so radius 2 and angle π/2 give a length of π.
            ent_len = entities(mesh_ent).radius * angle
            ' The same segment-to-step conversion as for lines, applied to the arc length.
            If entities(mesh_ent).Step_Definition = Enum_Step_Definition.SEGMENTS_DEFINED Then
                If (entities(mesh_ent).num_segments < 1) Then entities(mesh_ent).num_segments = 1
                entities(mesh_ent).step_size = (1.0# + sqrt(MACHEPS)) * ent_len / entities(mesh_ent).num_segments
                entities(mesh_ent).Step_Definition = Enum_Step_Definition.STEP_DEFINED
            End If

4100:       entities(mesh_ent).ip_start = ip_start
            entities(mesh_ent).ip_end = ip_end
            entities(mesh_ent).ip_center = ip_center
            entities(mesh_ent).angle = angle
            entities(mesh_ent).ent_len = ent_len

        Next mesh_ent

        ' Steps are assigned only after every entity is resolved, because assign_steps reads each
        ' ent_len and radius set above.
        For mesh_ent = 1 To num_entities
            assign_steps(mesh_ent, entities, Xmin, Xmax, Ymin, Ymax)
        Next
        'Now lets delete points not in the spec file that where inherited from the mesh file
        Dim r(num_points + 1) As Integer
        ' r maps each old point index to its new one, and dropped points and index 0 map to 0.
        ' Points A, M1, B give r(1)=1, r(2)=0, r(3)=2.
        Dim p_outs As Integer
        p_outs = 0
        For mesh_ent = 1 To num_points                          'this code
            If Left(New String(points(mesh_ent).name), 1) <> "M" Then 'throws
                p_outs = p_outs + 1                             'away
                r(mesh_ent) = p_outs                            'p_outs
                points(p_outs) = points(mesh_ent).Clone()       'points
            End If
        Next mesh_ent                                           'outside
        num_points = p_outs                                     'of the
        For mesh_ent = 1 To num_entities                        'domain
            ' An entity whose point was dropped now holds index 0, as does a line's unused centre.
            entities(mesh_ent).ip_center = r(entities(mesh_ent).ip_center)
            entities(mesh_ent).ip_start = r(entities(mesh_ent).ip_start)
            entities(mesh_ent).ip_end = r(entities(mesh_ent).ip_end)

        Next mesh_ent
        ReDim r(0)
        service1 = True
    End Function

    ''' <summary>
    ''' Sets entity i's final segment count, step size, maximum step and minimum step. With
    ''' GlobalDivideLine set, the count is forced even and at least 2; otherwise only non-line
    ''' entities are forced even.
    ''' </summary>
    Sub assign_steps(ByRef i As Integer,
                      ByRef entities() As Type_Entity,
                      ByRef Xmin As Double, ByRef Xmax As Double,
                      ByRef Ymin As Double, ByRef Ymax As Double)
        Static step_s1 As Double
        Static num_segments As Integer
        Static RADIUS As Double
        Static xm As Double
        Static ym As Double
        Static hyp As Double
        Static dist_min As Double
        Static step_max As Double
        Static ent_len As Double
        Static step_size As Double

        ent_len = entities(i).ent_len
        RADIUS = entities(i).radius
        step_size = entities(i).step_size

        ' When called from service1, only entities that are neither lines nor arcs can still be
        ' SEGMENTS_DEFINED here. With GlobalDivideLine, an odd count goes up by one, so 3 becomes
        ' 4.
        If entities(i).Step_Definition = Enum_Step_Definition.SEGMENTS_DEFINED Then
            If GlobalDivideLine Then
                If (Int(entities(i).num_segments / 2.0#) * 2.0# <> entities(i).num_segments) Then
                    entities(i).num_segments += 1
                End If
                If (entities(i).num_segments < 2) Then entities(i).num_segments = 2
            End If
            step_size = (1.0# + sqrt(MACHEPS)) * ent_len / entities(i).num_segments
            entities(i).step_size = (1.0# + sqrt(MACHEPS)) * ent_len / entities(i).num_segments
            num_segments = entities(i).num_segments
            GoTo steper
        End If
        step_size = entities(i).step_size
steper:
        xm = Xmax - Xmin
        ym = Ymax - Ymin
        If xm > ym Then
            hyp = xm
        Else
            hyp = ym
        End If
        ' The same minimum step that service1 derives from the box.
        dist_min = hyp * RELATIVE_DIST_MIN
        ' Under GlobalDivideLine a line's step may not exceed half its length, which forces at
        ' least two segments. Other lines are capped by their own step. Non-line entities are
        ' capped at radius/4, so radius 8 gives 2.
        If entities(i).Entity_Type = Enum_Entity_Type.LINE_ENTITY Then
            'June/2006  Lets not allow less than teo segemnts
            If GlobalDivideLine Then
                step_max = (entities(i).ent_len * (1.0# + sqrt(MACHEPS))) / 2.0#
            Else
                step_max = entities(i).step_size
            End If
        Else
            step_max = RADIUS / MIN_RATIO_RADIUS_TO_STEP
        End If
        ' The count comes from the step clamped into [dist_min, step_max]. The 1.0001 factor stops
        ' a quotient such as 3.99999 from flooring to 3, so length 10 with step 2.5 gives 4.
        If entities(i).step_size < dist_min Then
            num_segments = Int(1.0001 * ent_len / dist_min)
            step_size = dist_min
        ElseIf entities(i).step_size > step_max Then
            num_segments = Int(1.0001 * ent_len / step_max)
        Else
            num_segments = Int(1.0001 * ent_len / entities(i).step_size)
        End If
        If GlobalDivideLine Then
            If (Int(num_segments / 2.0#) * 2.0# <> num_segments) Then
                num_segments += 1
            End If
            If (num_segments < 2) Then num_segments = 2
        End If
        step_s1 = ent_len / num_segments
        ' The count rises by 2 at a time, staying even, until length/count exceeds neither
        ' step_max nor the chosen step. This path keeps step_max as computed above and jumps
        ' straight to the store.
        If GlobalDivideLine Then
            If Not (step_s1 > step_max Or step_s1 > step_size) Then GoTo 1818
1717:       num_segments = num_segments + 2
            step_s1 = ent_len / num_segments
            If step_s1 > step_max Then GoTo 1717
            If step_s1 > step_size Then GoTo 1717
1818:       GoTo jumper1
        End If
        If (num_segments < 1) Then num_segments = 1
        ' arcs() walks an arc two steps at a time, so an arc needs an even count to reach its end.
        If entities(i).Entity_Type <> Enum_Entity_Type.LINE_ENTITY AndAlso (num_segments Mod 2) <> 0 Then num_segments += 1
        ' Outside GlobalDivideLine, the stored maximum step equals the actual segment length.
        dist_min = hyp * RELATIVE_DIST_MIN
        step_max = ent_len / num_segments
        step_s1 = ent_len / num_segments
jumper1:
        ' The stored step is inflated by sqrt(MACHEPS), like the step sizes set in service1.
        entities(i).step_size = step_s1 * (1.0# + sqrt(MACHEPS))
        entities(i).num_segments = num_segments
        entities(i).step_max = step_max
        entities(i).step_min = dist_min
    End Sub
End Module
