' Declares the enumerations that select bridge response quantities, section parts, displacement
' directions and locations, segment and tendon kinds, and design action types. Each enumeration
' carries a fixed interop Guid, and each member carries a DispId attribute. In the enumerations
' that start at 0 the DispId runs one ahead of the value, and in those that start at 1 it equals
' the value. Every number is written out, so reordering lines keeps each value, but renumbering a
' member changes what an integer that is already stored or passed means. Several enumerations
' reuse a member name with a different number, so converting between them has to go by name, not
' by value.
Option Explicit On
Option Strict On
Option Infer Off

''' <summary>
''' Values run from 0 to 96 without gaps, and each DispId is the value plus one, so
''' S11_Longitudinal_Top_Envelope is stored as 3 but carries DispId 4. An unset variable holds 0 and
''' therefore reads as S11_Longitudinal_Top_Left. A member added after the last one would keep the
''' pattern as value 97 with DispId 98.
''' </summary>
<System.Runtime.InteropServices.Guid("1DD16A4A-1520-4669-A26F-C055FCF9ACFD")>
Public Enum eBridgeResponseDesignRating
	<System.Runtime.InteropServices.DispId(1)> S11_Longitudinal_Top_Left = 0

	<System.Runtime.InteropServices.DispId(2)> S11_Longitudinal_Top_Center = 1
	<System.Runtime.InteropServices.DispId(3)> S11_Longitudinal_Top_Right = 2
	<System.Runtime.InteropServices.DispId(4)> S11_Longitudinal_Top_Envelope = 3
	''' <summary>
	''' The Slab_Top_ run takes 4 to 8 and includes a Beam_Center entry, and the Beam_Top_ run takes
	''' 9 to 12. Each top run ends in its _Envelope member, at 3, 8 and 12.
	''' </summary>
	<System.Runtime.InteropServices.DispId(5)> S11_Longitudinal_Slab_Top_Left = 4
	<System.Runtime.InteropServices.DispId(6)> S11_Longitudinal_Slab_Top_Center = 5
	<System.Runtime.InteropServices.DispId(7)> S11_Longitudinal_Slab_Top_Beam_Center = 6
	<System.Runtime.InteropServices.DispId(8)> S11_Longitudinal_Slab_Top_Right = 7
	<System.Runtime.InteropServices.DispId(9)> S11_Longitudinal_Slab_Top_Envelope = 8
	<System.Runtime.InteropServices.DispId(10)> S11_Longitudinal_Beam_Top_Left = 9
	<System.Runtime.InteropServices.DispId(11)> S11_Longitudinal_Beam_Top_Center = 10
	<System.Runtime.InteropServices.DispId(12)> S11_Longitudinal_Beam_Top_Right = 11
	<System.Runtime.InteropServices.DispId(13)> S11_Longitudinal_Beam_Top_Envelope = 12
	''' <summary>
	''' The bottom entries take 13 to 32 and add corner, girder, slab and beam variants, with their
	''' envelopes at 18, 21, 28 and 32.
	''' </summary>
	<System.Runtime.InteropServices.DispId(14)> S11_Longitudinal_Bot_Left = 13
	<System.Runtime.InteropServices.DispId(15)> S11_Longitudinal_Bot_Left_Corner = 14
	''' <summary>
	''' Bot_Center is 15 here but 14 in eBridgeResponseStress, because Bot_Left_Corner takes 14
	''' here, so a number carried across the two enumerations lands on a different name.
	''' </summary>
	<System.Runtime.InteropServices.DispId(16)> S11_Longitudinal_Bot_Center = 15
	<System.Runtime.InteropServices.DispId(17)> S11_Longitudinal_Bot_Right = 16
	<System.Runtime.InteropServices.DispId(18)> S11_Longitudinal_Bot_Right_Corner = 17
	<System.Runtime.InteropServices.DispId(19)> S11_Longitudinal_Bot_Envelope = 18
	<System.Runtime.InteropServices.DispId(20)> S11_Longitudinal_Girder_Bot_Left = 19
	<System.Runtime.InteropServices.DispId(21)> S11_Longitudinal_Girder_Bot_Right = 20
	<System.Runtime.InteropServices.DispId(22)> S11_Longitudinal_Girder_Bot_Envelope = 21
	<System.Runtime.InteropServices.DispId(23)> S11_Longitudinal_Slab_Bot_Left = 22
	<System.Runtime.InteropServices.DispId(24)> S11_Longitudinal_Slab_Bot_Beam_Left = 23
	<System.Runtime.InteropServices.DispId(25)> S11_Longitudinal_Slab_Bot_Beam_Center = 24
	<System.Runtime.InteropServices.DispId(26)> S11_Longitudinal_Slab_Bot_Beam_Right = 25
	<System.Runtime.InteropServices.DispId(27)> S11_Longitudinal_Slab_Bot_Center = 26
	<System.Runtime.InteropServices.DispId(28)> S11_Longitudinal_Slab_Bot_Right = 27
	<System.Runtime.InteropServices.DispId(29)> S11_Longitudinal_Slab_Bot_Envelope = 28
	<System.Runtime.InteropServices.DispId(30)> S11_Longitudinal_Beam_Bot_Left = 29
	<System.Runtime.InteropServices.DispId(31)> S11_Longitudinal_Beam_Bot_Center = 30
	<System.Runtime.InteropServices.DispId(32)> S11_Longitudinal_Beam_Bot_Right = 31
	<System.Runtime.InteropServices.DispId(33)> S11_Longitudinal_Beam_Bot_Envelope = 32
	''' <summary>
	''' Design_Shear_ members fill 33 to 53 without gaps, so a value range test selects exactly this
	''' prefix group.
	''' </summary>
	<System.Runtime.InteropServices.DispId(34)> Design_Shear_Demand_Concrete_Shear_Capacity_Ratio = 33
	<System.Runtime.InteropServices.DispId(35)> Design_Shear_Controlling_Shear_DC_Ratio = 34
	<System.Runtime.InteropServices.DispId(36)> Design_Shear_Controlling_Torsion_DC_Ratio = 35
	<System.Runtime.InteropServices.DispId(37)> Design_Shear_Required_Extra_Shear_Rebar_Area_PerL = 36
	<System.Runtime.InteropServices.DispId(38)> Design_Shear_Required_Extra_Longit_Rebar_Area = 37
	<System.Runtime.InteropServices.DispId(39)> Design_Shear_Required_Extra_Longit_Rebar_Area_For_Torsion = 38
	<System.Runtime.InteropServices.DispId(40)> Design_Shear_Required_Extra_Longit_Rebar_Area_Bot_Slab = 39
	<System.Runtime.InteropServices.DispId(41)> Design_Shear_Required_Extra_Longit_Rebar_Area_Top_Slab = 40
	<System.Runtime.InteropServices.DispId(42)> Design_Shear_Required_Extra_Longit_Rebar_Area_Slab = 41
	<System.Runtime.InteropServices.DispId(43)> Design_Shear_Required_Extra_Longit_Rebar_Area_Beam = 42
	<System.Runtime.InteropServices.DispId(44)> Design_Shear_Controlling_DC_Ratio = 43
	<System.Runtime.InteropServices.DispId(45)> Design_Shear_Rebar_Area_PerL = 44
	<System.Runtime.InteropServices.DispId(46)> Design_Shear_Longit_Rebar_Area = 45
	<System.Runtime.InteropServices.DispId(47)> Design_Shear_Longit_Rebar_Area_Bot_Slab = 46
	<System.Runtime.InteropServices.DispId(48)> Design_Shear_Longit_Rebar_Area_Top_Slab = 47
	<System.Runtime.InteropServices.DispId(49)> Design_Shear_Longit_Rebar_Area_Bot_Flange = 48
	<System.Runtime.InteropServices.DispId(50)> Design_Shear_Longit_Rebar_Area_Slab = 49
	<System.Runtime.InteropServices.DispId(51)> Design_Shear_Longit_Rebar_Area_Beam = 50
	<System.Runtime.InteropServices.DispId(52)> Design_Shear_Longit_Torsional_Rebar_Area_PerL = 51
	<System.Runtime.InteropServices.DispId(53)> Design_Shear_Torsion_Rebar_Area_PerL = 52
	<System.Runtime.InteropServices.DispId(54)> Design_Shear_Torsion_Plus_Shear_Rebar_Area_PerL = 53
	''' <summary>
	''' Crack width members take 54 to 56, and principal stress members follow at 57 to 62.
	''' </summary>
	<System.Runtime.InteropServices.DispId(55)> Design_Crack_Top_Crack_Width = 54
	<System.Runtime.InteropServices.DispId(56)> Design_Crack_Bot_Crack_Width = 55
	<System.Runtime.InteropServices.DispId(57)> Design_Crack_Top_Bot_Crack_Widths = 56
	<System.Runtime.InteropServices.DispId(58)> Design_Principal_Stress_Envelope = 57
	<System.Runtime.InteropServices.DispId(59)> Design_Principal_Stress_Web_Top = 58
	<System.Runtime.InteropServices.DispId(60)> Design_Principal_Stress_Web_Bot = 59
	<System.Runtime.InteropServices.DispId(61)> Design_Principal_Stress_Beam_Web_Top = 60
	<System.Runtime.InteropServices.DispId(62)> Design_Principal_Stress_Beam_Web_Bot = 61
	<System.Runtime.InteropServices.DispId(63)> Design_Principal_Stress_Neutral_Axis = 62
	''' <summary>
	''' The tendon, flexure and strength members fill 63 to 72, and the fatigue members follow at 73
	''' to 76.
	''' </summary>
	<System.Runtime.InteropServices.DispId(64)> Design_Tendon_Stress_Controlling_DC_Ratio = 63
	<System.Runtime.InteropServices.DispId(65)> Design_Flexure_Moment_About_Horizontal_Axis_M3 = 64
	<System.Runtime.InteropServices.DispId(66)> Design_Strength_DC_Ratio_Positive_Moment = 65
	<System.Runtime.InteropServices.DispId(67)> Design_Strength_DC_Ratio_Negative_Moment = 66
	<System.Runtime.InteropServices.DispId(68)> Design_Strength_DC_Ratio_Shear = 67
	<System.Runtime.InteropServices.DispId(69)> Design_Strength_DC_Ratio_Net_Section_Fracture_Pos = 68
	<System.Runtime.InteropServices.DispId(70)> Design_Strength_DC_Ratio_Net_Section_Fracture_Neg = 69
	<System.Runtime.InteropServices.DispId(71)> Design_Strength_DC_Ratio_FlexureShearInteract_Pos = 70
	<System.Runtime.InteropServices.DispId(72)> Design_Strength_DC_Ratio_FlexureShearInteract_Neg = 71
	<System.Runtime.InteropServices.DispId(73)> Design_Strength_Total_Nominal_Shear_Force_6_10_10_4_2 = 72
	<System.Runtime.InteropServices.DispId(74)> Design_Fatigue_Top_Flange_Tensile_Stress_Range_Without_FLB = 73
	<System.Runtime.InteropServices.DispId(75)> Design_Fatigue_Bot_Flange_Tensile_Stress_Range_Without_FLB = 74
	<System.Runtime.InteropServices.DispId(76)> Design_Fatigue_Bot_Flange_Lateral_Bending_Stress_Range = 75
	<System.Runtime.InteropServices.DispId(77)> Design_Fatigue_DC_Ratio_Web_Shear = 76
	''' <summary>
	''' Rating_ members fill 77 to 96, the end of the list. Rating_Shear at 77 and Rating_Flexure at
	''' 81 each come before their own detail members, and Rating_Service at 93 is a separate member
	''' from Rating_Service_Flexure_Rating at 89.
	''' </summary>
	<System.Runtime.InteropServices.DispId(78)> Rating_Shear = 77
	<System.Runtime.InteropServices.DispId(79)> Rating_Shear_Factored_Shear_Resistance = 78
	<System.Runtime.InteropServices.DispId(80)> Rating_Shear_Factored_Shear_Resistance_UVr = 79
	<System.Runtime.InteropServices.DispId(81)> Rating_Shear_Live_load_Capacity_Factor_F = 80
	<System.Runtime.InteropServices.DispId(82)> Rating_Flexure = 81
	<System.Runtime.InteropServices.DispId(83)> Rating_Flexure_Factored_Moment_Resistance = 82
	<System.Runtime.InteropServices.DispId(84)> Rating_Flexure_Factored_Moment_Resistance_UMr = 83
	<System.Runtime.InteropServices.DispId(85)> Rating_Flexure_Live_load_Capacity_Factor_F = 84
	<System.Runtime.InteropServices.DispId(86)> Rating_Strength_Shear_Rating = 85
	<System.Runtime.InteropServices.DispId(87)> Rating_Strength_Flexure_Rating = 86
	<System.Runtime.InteropServices.DispId(88)> Rating_Strength_Live_load_Capacity_Factor_F_Moment_M3 = 87
	<System.Runtime.InteropServices.DispId(89)> Rating_Strength_Live_load_Capacity_Factor_F_Shear_V2 = 88
	<System.Runtime.InteropServices.DispId(90)> Rating_Service_Flexure_Rating = 89
	<System.Runtime.InteropServices.DispId(91)> Rating_MinRebar_Min_Of_Abs_1_2Mcr_And_Abs_1_33Mu_For_Pos = 90
	<System.Runtime.InteropServices.DispId(92)> Rating_MinRebar_Min_Of_Abs_1_2Mcr_And_Abs_1_33Mu_For_Neg = 91
	<System.Runtime.InteropServices.DispId(93)> Rating_MinRebar_Flexure_Rating = 92
	<System.Runtime.InteropServices.DispId(94)> Rating_Service = 93
	<System.Runtime.InteropServices.DispId(95)> Rating_ASM_Rating = 94
	<System.Runtime.InteropServices.DispId(96)> Rating_LFM_Strength_Rating = 95
	<System.Runtime.InteropServices.DispId(97)> Rating_LFM_Service_Rating = 96
End Enum

''' <summary>
''' Values start at 1 and equal their DispId, so the 0 held by an unset variable names no member:
''' Enum.IsDefined returns False for it and ToString gives "0". Each All_ member is its single
''' counterpart plus 4, for example Slab 5 and All_Slabs 9.
''' </summary>
<System.Runtime.InteropServices.Guid("D210A900-6548-40DD-A43F-99BCF2D9961C")>
Public Enum eBridgeResponsePart
	<System.Runtime.InteropServices.DispId(1)> Entire_Bridge_Section = 1

	<System.Runtime.InteropServices.DispId(2)> Girder = 2
	<System.Runtime.InteropServices.DispId(3)> Beam = 3
	<System.Runtime.InteropServices.DispId(4)> Web = 4
	<System.Runtime.InteropServices.DispId(5)> Slab = 5
	<System.Runtime.InteropServices.DispId(6)> All_Girders = 6
	<System.Runtime.InteropServices.DispId(7)> All_Beams = 7
	<System.Runtime.InteropServices.DispId(8)> All_Webs = 8
	<System.Runtime.InteropServices.DispId(9)> All_Slabs = 9
	''' <summary>
	''' At 10, this member has no single counterpart and falls outside the plus-4 pairing.
	''' </summary>
	<System.Runtime.InteropServices.DispId(10)> Entire_Section_Plus_All_Girders = 10
End Enum

''' <summary>
''' Zero-based with the DispId one ahead: Longitudinal_Rotation is 3 with DispId 4, and an unset
''' variable reads as Vertical_Displacement.
''' </summary>
<System.Runtime.InteropServices.Guid("A7CD3199-0E3B-41D6-9B18-CA125CAF6652")>
Public Enum eBridgeResponseDisplDOF
	<System.Runtime.InteropServices.DispId(1)> Vertical_Displacement = 0

	<System.Runtime.InteropServices.DispId(2)> Transverse_Displacement = 1
	<System.Runtime.InteropServices.DispId(3)> Longitudinal_Displacement = 2
	<System.Runtime.InteropServices.DispId(4)> Longitudinal_Rotation = 3
	<System.Runtime.InteropServices.DispId(5)> Avg_Longitudinal_Rotation = 4
End Enum

''' <summary>
''' Values 1 to 6 equal their DispId, and 0 is not a listed choice. Moment_About_Horizontal_Axis_M3
''' is 6 here but its design counterpart in eBridgeResponseDesignRating is 64.
''' </summary>
<System.Runtime.InteropServices.Guid("9C3666C7-C257-4877-AB00-A150F258E0CA")>
Public Enum eBridgeResponseForce
	<System.Runtime.InteropServices.DispId(1)> Axial_Force_P = 1

	<System.Runtime.InteropServices.DispId(2)> Shear_Vertical_V2 = 2
	<System.Runtime.InteropServices.DispId(3)> Shear_Horizontal_V3 = 3
	<System.Runtime.InteropServices.DispId(4)> Torsion_T = 4
	<System.Runtime.InteropServices.DispId(5)> Moment_About_Vertical_Axis_M2 = 5
	<System.Runtime.InteropServices.DispId(6)> Moment_About_Horizontal_Axis_M3 = 6
End Enum

''' <summary>
''' Zero-based with the DispId one ahead, running from 0 to 25 without gaps. The first three members
''' match eBridgeResponseDesignRating by name and number, but Top_Beam_Center takes 3 here, which
''' pushes Top_Envelope to 4 here against 3 there.
''' </summary>
<System.Runtime.InteropServices.Guid("14274DB2-6123-492E-ACEA-1E1B4A7EF202")>
Public Enum eBridgeResponseStress
	<System.Runtime.InteropServices.DispId(1)> S11_Longitudinal_Top_Left = 0

	<System.Runtime.InteropServices.DispId(2)> S11_Longitudinal_Top_Center = 1
	<System.Runtime.InteropServices.DispId(3)> S11_Longitudinal_Top_Right = 2
	<System.Runtime.InteropServices.DispId(4)> S11_Longitudinal_Top_Beam_Center = 3
	<System.Runtime.InteropServices.DispId(5)> S11_Longitudinal_Top_Envelope = 4
	''' <summary>
	''' The ULeft and URight runs each list Left, Center, Right and Envelope in that order, so a
	''' URight member is its ULeft partner plus 4; for Center that is 6 and 10.
	''' </summary>
	<System.Runtime.InteropServices.DispId(6)> S11_Longitudinal_Top_ULeft_Left = 5
	<System.Runtime.InteropServices.DispId(7)> S11_Longitudinal_Top_ULeft_Center = 6
	<System.Runtime.InteropServices.DispId(8)> S11_Longitudinal_Top_ULeft_Right = 7
	<System.Runtime.InteropServices.DispId(9)> S11_Longitudinal_Top_ULeft_Envelope = 8
	<System.Runtime.InteropServices.DispId(10)> S11_Longitudinal_Top_URight_Left = 9
	<System.Runtime.InteropServices.DispId(11)> S11_Longitudinal_Top_URight_Center = 10
	<System.Runtime.InteropServices.DispId(12)> S11_Longitudinal_Top_URight_Right = 11
	<System.Runtime.InteropServices.DispId(13)> S11_Longitudinal_Top_URight_Envelope = 12
	''' <summary>
	''' Bottom members take 13 to 18, and Bot_Envelope at 18 has the same number as in
	''' eBridgeResponseDesignRating even though the members before it differ.
	''' </summary>
	<System.Runtime.InteropServices.DispId(14)> S11_Longitudinal_Bot_Left = 13
	<System.Runtime.InteropServices.DispId(15)> S11_Longitudinal_Bot_Center = 14
	<System.Runtime.InteropServices.DispId(16)> S11_Longitudinal_Bot_Right = 15
	<System.Runtime.InteropServices.DispId(17)> S11_Longitudinal_Bot_Beam_Left = 16
	<System.Runtime.InteropServices.DispId(18)> S11_Longitudinal_Bot_Beam_Right = 17
	<System.Runtime.InteropServices.DispId(19)> S11_Longitudinal_Bot_Envelope = 18
	''' <summary>
	''' The Top_Bot members at 19 to 21 have no envelope entry, unlike the top and bottom runs.
	''' </summary>
	<System.Runtime.InteropServices.DispId(20)> S11_Longitudinal_Top_Bot_Left = 19
	<System.Runtime.InteropServices.DispId(21)> S11_Longitudinal_Top_Bot_Center = 20
	<System.Runtime.InteropServices.DispId(22)> S11_Longitudinal_Top_Bot_Right = 21
	''' <summary>
	''' The lateral bending members close the list at 22 to 25, with ULeft and URight placed between
	''' the plain top and bottom entries.
	''' </summary>
	<System.Runtime.InteropServices.DispId(23)> S11_Lateral_Bending_Top = 22
	<System.Runtime.InteropServices.DispId(24)> S11_Lateral_Bending_Top_ULeft = 23
	<System.Runtime.InteropServices.DispId(25)> S11_Lateral_Bending_Top_URight = 24
	<System.Runtime.InteropServices.DispId(26)> S11_Lateral_Bending_Bot = 25
End Enum

''' <summary>
''' Zero-based with the DispId one ahead. The top, bottom and whole-web entries repeat for the left
''' and right web, so a Left_ member is its base plus 3 and a Right_ member is its base plus 6:
''' Web_Bottom is 1, Left_Web_Bottom is 4 and Right_Web_Bottom is 7.
''' </summary>
<System.Runtime.InteropServices.Guid("D81AAB2B-085D-4B60-9778-7A52BEB39C54")>
Public Enum eBridgeResponseDisplLoc
	<System.Runtime.InteropServices.DispId(1)> Web_Top = 0

	<System.Runtime.InteropServices.DispId(2)> Web_Bottom = 1
	''' <summary>
	''' Web here is 2 while eBridgeResponsePart.Web is 4, so passing one as the other by number
	''' picks a different member.
	''' </summary>
	<System.Runtime.InteropServices.DispId(3)> Web = 2
	<System.Runtime.InteropServices.DispId(4)> Left_Web_Top = 3
	<System.Runtime.InteropServices.DispId(5)> Left_Web_Bottom = 4
	<System.Runtime.InteropServices.DispId(6)> Left_Web = 5
	<System.Runtime.InteropServices.DispId(7)> Right_Web_Top = 6
	<System.Runtime.InteropServices.DispId(8)> Right_Web_Bottom = 7
	<System.Runtime.InteropServices.DispId(9)> Right_Web = 8
	<System.Runtime.InteropServices.DispId(10)> Slab_Center = 9
End Enum


''' <summary>
''' Zero-based with the DispId one ahead, so an unset variable reads as Rigid rather than as an
''' undefined value.
''' </summary>
<System.Runtime.InteropServices.Guid("032FBED2-3721-4D34-8F3D-919A6A8F2205")>
Public Enum eBridgeSegmentType
	<System.Runtime.InteropServices.DispId(1)> Rigid = 0

	<System.Runtime.InteropServices.DispId(2)> PierTable = 1
	<System.Runtime.InteropServices.DispId(3)> Segment = 2
	<System.Runtime.InteropServices.DispId(4)> Closure = 3
End Enum

''' <summary>
''' A variable left at its default already holds Precast, value 0.
''' </summary>
<System.Runtime.InteropServices.Guid("0B884BE7-E016-42D6-A7E6-F7D59D164590")>
Public Enum eBridgeSegmentConstructionMethod
	<System.Runtime.InteropServices.DispId(1)> Precast = 0

	<System.Runtime.InteropServices.DispId(2)> CastInPlace = 1
End Enum

''' <summary>
''' Zero-based with the DispId one ahead, so General is both 0 and the default. The General member
''' of eFramePropType is a separate member with value 10.
''' </summary>
<System.Runtime.InteropServices.Guid("C17DE893-9903-4726-B3D1-D3401CC6C018")>
Public Enum eBridgeTendonCategory
	<System.Runtime.InteropServices.DispId(1)> General = 0

	<System.Runtime.InteropServices.DispId(2)> Cantilever = 1
	<System.Runtime.InteropServices.DispId(3)> BottomSpan = 2
	<System.Runtime.InteropServices.DispId(4)> TopSpan = 3
	<System.Runtime.InteropServices.DispId(5)> Continuity = 4
End Enum

''' <summary>
''' Values 1 to 5 equal their DispId, so 0 names no member. Under Option Strict an integer needs an
''' explicit conversion to this type, and that conversion does not check the range, so 6 converts
''' without error but matches nothing.
''' </summary>
<System.Runtime.InteropServices.Guid("58F35B39-658C-44AC-9CC8-149EB1E42BD5")>
Public Enum eDesignActionType
	<System.Runtime.InteropServices.DispId(1)> NonComposite = 1

	<System.Runtime.InteropServices.DispId(2)> ShortTermComposite = 2
	<System.Runtime.InteropServices.DispId(3)> LongTermComposite = 3
	<System.Runtime.InteropServices.DispId(4)> Staged = 4
	<System.Runtime.InteropServices.DispId(5)> Other = 5
End Enum
