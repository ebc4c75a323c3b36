' Lists frame section property kinds valued 1 to 47 without gaps, each value equal to its DispId.
' Blank lines split the list into runs, but members with the same name prefix do not always share
' a run, so grouping by value range differs from grouping by prefix. An unset variable holds 0,
' which names no member.
Option Explicit On
Option Strict On
Option Infer Off

<System.Runtime.InteropServices.Guid("77C85695-83B5-4A91-BA4C-83DEE2BAA672")>
Public Enum eFramePropType
	<System.Runtime.InteropServices.DispId(1)> I = 1

	<System.Runtime.InteropServices.DispId(2)> Channel = 2
	<System.Runtime.InteropServices.DispId(3)> T = 3
	<System.Runtime.InteropServices.DispId(4)> Angle = 4
	<System.Runtime.InteropServices.DispId(5)> DblAngle = 5
	<System.Runtime.InteropServices.DispId(6)> Box = 6
	<System.Runtime.InteropServices.DispId(7)> Pipe = 7
	<System.Runtime.InteropServices.DispId(8)> Rectangular = 8
	<System.Runtime.InteropServices.DispId(9)> Circle = 9
	<System.Runtime.InteropServices.DispId(10)> General = 10

	<System.Runtime.InteropServices.DispId(11)> DbChannel = 11
	<System.Runtime.InteropServices.DispId(12)> Auto = 12
	<System.Runtime.InteropServices.DispId(13)> SD = 13
	<System.Runtime.InteropServices.DispId(14)> Variable = 14

	<System.Runtime.InteropServices.DispId(15)> Joist = 15
	<System.Runtime.InteropServices.DispId(16)> Bridge = 16

	''' <summary>
	''' Cold_ members take 17 to 22 here, while Cold_Box through Cold_T sit at 42 to 45, so a range
	''' test on 17 to 22 alone misses four Cold_ members.
	''' </summary>
	<System.Runtime.InteropServices.DispId(17)> Cold_C = 17
	<System.Runtime.InteropServices.DispId(18)> Cold_2C = 18
	<System.Runtime.InteropServices.DispId(19)> Cold_Z = 19
	<System.Runtime.InteropServices.DispId(20)> Cold_L = 20
	<System.Runtime.InteropServices.DispId(21)> Cold_2L = 21
	<System.Runtime.InteropServices.DispId(22)> Cold_Hat = 22

	<System.Runtime.InteropServices.DispId(23)> BuiltupICoverplate = 23
	''' <summary>
	''' PCCGirder members are spread out: PCCGirderI 24 and PCCGirderU 25 here, then PCCGirderSuperT
	''' 41 and PCCGirderBox 47 later.
	''' </summary>
	<System.Runtime.InteropServices.DispId(24)> PCCGirderI = 24
	<System.Runtime.InteropServices.DispId(25)> PCCGirderU = 25
	<System.Runtime.InteropServices.DispId(26)> BuiltupIHybrid = 26
	<System.Runtime.InteropServices.DispId(27)> BuiltupUHybrid = 27
	<System.Runtime.InteropServices.DispId(28)> Concrete_L = 28
	<System.Runtime.InteropServices.DispId(29)> FilledTube = 29
	<System.Runtime.InteropServices.DispId(30)> FilledPipe = 30

	<System.Runtime.InteropServices.DispId(31)> EncasedRectangle = 31
	<System.Runtime.InteropServices.DispId(32)> EncasedCircle = 32
	<System.Runtime.InteropServices.DispId(33)> BucklingRestrainedBrace = 33
	<System.Runtime.InteropServices.DispId(34)> CoreBrace_BRB = 34
	''' <summary>
	''' Concrete-named members run from 35 to 38 here, with Concrete_L separate at 28.
	''' </summary>
	<System.Runtime.InteropServices.DispId(35)> ConcreteTee = 35
	<System.Runtime.InteropServices.DispId(36)> ConcreteBox = 36
	<System.Runtime.InteropServices.DispId(37)> ConcretePipe = 37
	<System.Runtime.InteropServices.DispId(38)> ConcreteCross = 38
	<System.Runtime.InteropServices.DispId(39)> SteelPlate = 39
	<System.Runtime.InteropServices.DispId(40)> SteelRod = 40

	<System.Runtime.InteropServices.DispId(41)> PCCGirderSuperT = 41

	<System.Runtime.InteropServices.DispId(42)> Cold_Box = 42
	<System.Runtime.InteropServices.DispId(43)> Cold_I = 43
	<System.Runtime.InteropServices.DispId(44)> Cold_Pipe = 44
	<System.Runtime.InteropServices.DispId(45)> Cold_T = 45

	<System.Runtime.InteropServices.DispId(46)> Trapezoidal = 46
	''' <summary>
	''' At 47 this is the highest value, so a member added after it would keep the pattern as 48
	''' with DispId 48.
	''' </summary>
	<System.Runtime.InteropServices.DispId(47)> PCCGirderBox = 47
End Enum
